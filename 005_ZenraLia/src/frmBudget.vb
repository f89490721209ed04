Imports VistaDB.Provider

''' <summary>
''' Financial years (προϋπολογισμοί). Save creates the year typed at the top, Delete removes an
''' unused draft year, a double-click opens the year's codes and forecasts in frmBudgetCodes.
''' </summary>
Public Class frmBudget
    ''' <summary>
    ''' Only used by Load, to decide whether to preset the next year right away.
    ''' </summary>
    Private mFormState As FormStates

    Public Sub New(ByVal FormState As FormStates)
        MyBase.New()
        mFormState = FormState
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmBudget_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Unregisters "fBudget" and clears the shared fBudget reference, matching the registration
    ''' done in Load.
    ''' </summary>
    Private Sub frmBudget_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fBudget")
        Deactivating()
        fBudget = Nothing
    End Sub

    Private Sub frmBudget_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fBudget")
        Me.Text = "Οικονομικές χρήσεις"
        ' cBudget marks an active year with image 0 and a closed one with image 1 of this list.
        lstBudgets.SmallImageList = fMain.IML
        ' The four columns match the cBudget subitems. UpdateBudget rewrites the fourth column
        ' (index 3).
        lstBudgets.Columns.Add("Οικονομική χρήση", 130, HorizontalAlignment.Left)
        lstBudgets.Columns.Add("Χρηματικό υπόλοιπο", 140, HorizontalAlignment.Right)
        lstBudgets.Columns.Add("Υπόλοιπο", 130, HorizontalAlignment.Right)
        lstBudgets.Columns.Add("Διάθεση υπολοίπου", 140, HorizontalAlignment.Right)
        GetBudgets()
        ' CreateNew runs after GetBudgets because the suggested year is derived from the listed
        ' years.
        If mFormState = FormStates.CreateNew Then CreateNew()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from usp_GetBudgets. Each row becomes a cBudget item that Delete,
    ''' CanDelete and UpdateBudget later cast back.
    ''' </summary>
    Private Sub GetBudgets()
        Exc = ""
        Try
            ClearDataset()
            cmdSP.CommandText = "usp_GetBudgets"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "budgets")
            lstBudgets.Items.Clear()
            For Each row As DataRow In dsGen.Tables("budgets").Rows
                lstBudgets.Items.Add(New cBudget(row, cBudget.Purposes.BudgetsList))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Offers the current year, or the year after the latest one when that exists already.
    ''' </summary>
    Public Sub CreateNew()
        ' Starts at the current year Y and moves past every listed year at or above it. Example:
        ' listed Y+2, Y−1 and Y+1 give Y+3 in any order. With only Y−1 listed the result stays Y.
        Dim NextYear As Integer = Date.Now.Year
        For Each Budget As cBudget In lstBudgets.Items
            If Budget.BudgetYear >= NextYear Then NextYear = Budget.BudgetYear + 1
        Next
        nudYear.Value = NextYear
        nudYear.Focus()
    End Sub

    Public Sub Save()
        Dim paramYear As New VistaDBParameter("@BudgetYear", VistaDBType.Int, 4, 1)
        Dim IdBudget As Integer = 0

        If MsgBox("Πρόκειται να δημιουργήσετε τον προϋπολογισμό της οικονομικής χρήσης " & nudYear.Value & "." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            ' The year is taken from nudYear and converted to Integer. The procedure decides
            ' whether that year may be created.
            paramYear.Value = CInt(nudYear.Value)
            cmdSP.CommandText = "usp_CreateBudget"
            cmdSP.Parameters.Add(paramYear)
            Conn.Open()
            ' The new id, or 0 when the year exists already.
            IdBudget = CInt(cmdSP.ExecuteScalar)
            ' Only a real creation is logged. A duplicate year returns 0 and leaves no log entry.
            If IdBudget > 0 Then LogUserAction(UserActions.CreateBudget, "ΝΕΑ ΧΡΗΣΗ " & nudYear.Value, False)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf IdBudget = 0 Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή υπάρχει ήδη προϋπολογισμός για την οικονομική χρήση " & nudYear.Value & ".", MsgBoxStyle.Exclamation, MSGActCancel)
        Else
            ' The list is reloaded before CreateNew, so the new year counts when the next one is
            ' suggested.
            GetBudgets()
            CreateNew()
            MsgBox("Η δημιουργία του προϋπολογισμού ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Only a draft year without movements that is not the year in use can be deleted.
    ''' </summary>
    Public Sub Delete()
        Dim Budget As cBudget = Nothing
        Dim paramID As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)

        ' Works only on exactly one selected year. The toolbar may call this without the menu's
        ' checks.
        If lstBudgets.SelectedItems.Count <> 1 Then Exit Sub
        Budget = CType(lstBudgets.SelectedItems(0), cBudget)
        ' CanDelete is checked again here because Delete is reachable from the toolbar as well as
        ' from the context menu.
        If Not CanDelete(Budget) Then
            MsgBox("Δεν είναι δυνατή η διαγραφή του προϋπολογισμού της οικονομικής χρήσης " & Budget.BudgetYear & " επειδή είναι ενεργός, κλειστός, σε χρήση ή έχει κινήσεις.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        If MsgBox("Πρόκειται να διαγραφεί οριστικά ο προϋπολογισμός της οικονομικής χρήσης " & Budget.BudgetYear & "." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            paramID.Value = Budget.IdBudget
            cmdSP.CommandText = "usp_DeleteBudget"
            cmdSP.Parameters.Add(paramID)
            Conn.Open()
            cmdSP.ExecuteNonQuery()
            ' The item leaves the list only after ExecuteNonQuery returned without an exception.
            lstBudgets.Items.Remove(Budget)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf fBudgetCodes IsNot Nothing AndAlso fBudgetCodes.SelectedBudget.IdBudget = Budget.IdBudget Then
            fBudgetCodes.Close()
        End If
    End Sub

    Private Function CanDelete(ByVal Budget As cBudget) As Boolean
        ' Or evaluates every test. A year is deletable only if it is neither active nor closed,
        ' has zero movements and vouchers, and is not Organization.Budget, the year in use.
        Return Not (Budget.IsActive Or Budget.IsClosed Or Budget.Movements > 0 Or Budget.Vouchers > 0 Or Budget.IdBudget = Organization.Budget.IdBudget)
    End Function

    ''' <summary>
    ''' Called by frmBudgetCodes after it saved the year's forecasts and reserve use.
    ''' </summary>
    Public Sub UpdateBudget(ByVal Budget As cBudget)
        ' Items are matched by IdBudget because the caller's cBudget may be another object than
        ' the list item. The displayed text is rewritten as currency by ToString("c").
        For Each Item As cBudget In lstBudgets.Items
            If Item.IdBudget = Budget.IdBudget Then
                Item.UsedFunds = Budget.UsedFunds
                Item.SubItems(3).Text = Budget.UsedFunds.ToString("c")
            End If
        Next
    End Sub

    ''' <summary>
    ''' A single frmBudgetCodes is reused. Only its first opening sets position and MDI parent;
    ''' later calls just switch the year it shows.
    ''' </summary>
    Private Sub ShowBudgetCodes()
        If lstBudgets.SelectedItems.Count <> 1 Then Exit Sub
        If fBudgetCodes Is Nothing Then
            fBudgetCodes = New frmBudgetCodes(CType(lstBudgets.SelectedItems(0), cBudget))
            fBudgetCodes.StartPosition = FormStartPosition.CenterScreen
            fBudgetCodes.MdiParent = fMain
            fBudgetCodes.Show()
        Else
            fBudgetCodes.ShowBudgetCodes(CType(lstBudgets.SelectedItems(0), cBudget))
        End If
        fBudgetCodes.Activate()
    End Sub

    Private Sub lstBudgets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBudgets.DoubleClick
        ShowBudgetCodes()
    End Sub

    Private Sub lstBudgets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBudgets.SelectedIndexChanged
        ' Delete is enabled only for one deletable year and a user who is admin or may edit data.
        ' MNU_Opening applies the same rule to the menu.
        fMain.btnDelete.Enabled = lstBudgets.SelectedItems.Count = 1 AndAlso CanDelete(CType(lstBudgets.SelectedItems(0), cBudget)) AndAlso (LoggedUser.IsAdmin Or LoggedUser.EditData)
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' The codes can be opened for any single year, closed or active.
        mnuCodes.Enabled = lstBudgets.SelectedItems.Count = 1
        mnuDelete.Enabled = lstBudgets.SelectedItems.Count = 1 AndAlso CanDelete(CType(lstBudgets.SelectedItems(0), cBudget)) AndAlso (LoggedUser.IsAdmin Or LoggedUser.EditData)
    End Sub

    Private Sub mnuCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCodes.Click
        ShowBudgetCodes()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub
End Class
