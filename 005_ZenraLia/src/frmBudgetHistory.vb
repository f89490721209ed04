' Shows the saved versions of the current budget as an MDI child of fMain and opens a report for
' the chosen one. Load adds the columns first, then fills the list from the BudgetsHistory rows of
' Organization.Budget.IdBudget using the shared connection, command, adapter and dataset.
' Selection changes keep SelHistoryItem current. Double-click, Enter and the context menu's Print
' item all open the report through ViewBudget. The main menu entry is disabled while the form is
' open and re-enabled when it closes.
Imports System.ComponentModel
Imports System.Diagnostics

Public Class frmBudgetHistory
    ''' <summary>
    ''' Holds the single selected row, or Nothing when zero or several rows are selected; every way
    ''' of opening the report depends on it.
    ''' </summary>
    Private SelHistoryItem As ListViewItem
    Private Sub frmBudgetHistory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load did: it re-enables the menu entry, unregisters the form and clears the
    ''' global reference so the form can be opened again.
    ''' </summary>
    Private Sub frmBudgetHistory_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuBudgetHistory.Enabled = True
        RemoveForm("fBudgetHistory")
        Deactivating()
        fBudgetHistory = Nothing
    End Sub

    ''' <summary>
    ''' Init must run before LoadHistory so the Details columns exist when rows and subitems are
    ''' added.
    ''' </summary>
    Private Sub frmBudgetHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Ιστορικό προϋπολογισμού οικονομικού έτους " & Organization.Budget.BudgetYear
        Me.MdiParent = fMain
        fMain.mnuBudgetHistory.Enabled = False
        LoadedForms.Add(Me, "fBudgetHistory")
        Init()
        LoadHistory()
    End Sub

    Private Sub Init()
        Me.lblHint.Text = "Επιλέξτε την έκδοση του προϋπολογιμού, κάνετε διπλό κλικ ή πατήστε Enter"
        Me.lstHistory.View = View.Details
        Me.lstHistory.FullRowSelect = True
        Me.lstHistory.HideSelection = False
        Me.lstHistory.MultiSelect = False
        Me.lstHistory.GridLines = True
        Me.lstHistory.Columns.Add("A/A", 100, HorizontalAlignment.Left)
        Me.lstHistory.Columns.Add("Ημερομηνία / ώρα καταχώρησης", 250, HorizontalAlignment.Left)

    End Sub

    Private Sub LoadHistory()
        Dim lsti As ListViewItem = Nothing
        ' Exc is cleared first so the checks below see only errors from this call.
        Exc = ""
        Try
            ClearDataset()
            cmdTXT.Parameters.Clear()
            cmdTXT.CommandText = "SELECT idHistory,idChange,DateCreated FROM BudgetsHistory WHERE idBudget=@idBudget ORDER BY idChange ASC"
            cmdTXT.Parameters.AddWithValue("@idBudget", Organization.Budget.IdBudget)
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "history")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If
        Try
            ' Rows come ordered by idChange, which becomes the first column. idHistory goes into
            ' Tag so ViewBudget can pass it on.
            For Each dr As DataRow In dsGen.Tables("history").Rows
                lsti = Me.lstHistory.Items.Add(dr("idChange"))
                lsti.Tag = dr("idHistory")
                lsti.SubItems.Add(dr("DateCreated"))
            Next dr
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if a budget report window is already open, so only one report exists at a time.
    ''' </summary>
    Private Sub ViewBudget()
        If fBudgetReport Is Nothing Then
            fBudgetReport = New frmBudgetReport(CInt(Me.SelHistoryItem.Tag), True)
            fBudgetReport.StartPosition = FormStartPosition.CenterScreen
            fBudgetReport.MdiParent = fMain
            fBudgetReport.Show()
        End If
    End Sub

    Private Sub lstHistory_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHistory.DoubleClick
        If SelHistoryItem Is Nothing Then Return
        Me.ViewBudget()
    End Sub

    Private Sub lstHistory_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstHistory.KeyUp
        ' Enter is tested both as a number and as Keys.Enter.
        If (e.KeyCode = 13) Or (e.KeyCode = Keys.Enter) Then
            If SelHistoryItem Is Nothing Then Return
            Me.ViewBudget()
        End If
    End Sub

    Private Sub lstHistory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHistory.SelectedIndexChanged
        If Me.lstHistory.SelectedItems.Count = 1 Then
            SelHistoryItem = Me.lstHistory.SelectedItems(0)
        Else
            SelHistoryItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Print is disabled when nothing is selected, because its handler calls ViewBudget without
    ''' checking SelHistoryItem.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        Me.mnuPrint.Enabled = (SelHistoryItem IsNot Nothing)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        Me.ViewBudget()
    End Sub


End Class
