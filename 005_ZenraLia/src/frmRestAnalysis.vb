''' <summary>
''' Shows a budget year's income, expense and cash balance figures, and lets the user split the
''' year-end cash balance across fund sources in a grid before confirming closure of the year. Load
''' sets the captions and calls GetBudget, which queries the totals and the fund-source list, binds
''' a table to the grid and then calls BuildGrid to format it. While a fund-source cell is edited, a
''' hidden combo box is laid over it. CalcSumary keeps a running total coloured against the computed
''' balance, and AnalysisValid gates the confirmation prompt. Result and tblFundSources are public
''' and hold the answer and the allocation rows when the form closes.
''' </summary>
Public Class frmRestAnalysis

    ''' <summary>
    ''' The budget's year, id and closed flag drive the captions, the stored-procedure parameter and
    ''' whether the grid is read-only.
    ''' </summary>
    Private mBudget As cBudget
    Private TotalOutcomes As Decimal
    Private TotalInclomes As Decimal
    Private Funds As Decimal
    Private InOut As Decimal
    ''' <summary>
    ''' Expected year-end balance (Funds + InOut); the grid's Amount total must equal it exactly.
    ''' </summary>
    Private CurrentRest As Decimal
    ''' <summary>
    ''' Recreated on each GetBudget call and hosted inside the grid, so it can sit over the
    ''' fund-source cell being edited.
    ''' </summary>
    Private Combo As ComboBox = Nothing
    Public tblFundSources As DataTable
    Private Sumary As Decimal
    ''' <summary>
    ''' Starts as No on Load and is only changed by the confirmation prompt.
    ''' </summary>
    Public Result As MsgBoxResult

    Public Sub New(ByVal Budget As cBudget)
        mBudget = Budget
        InitializeComponent()
    End Sub

    Private Sub frmRestAnalysis_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Registers this form as the active one before refreshing the shared button states.
        myMod.ActivatedForm = Me
        myMod.ButtonStates()
    End Sub

    Private Sub frmRestAnalysis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+S follows the same validate-then-confirm path as lnkAccept.
        If e.Control AndAlso e.KeyCode = Keys.S Then
            If Not AnalysisValid() Then Exit Sub
            Result = MsgBox("Πρόκειται να κλείσετε την επιλεγμένη οικονομική χρήση (" & mBudget.BudgetYear & ")." & vbCrLf & _
                "Μετά το κλείσιμο δεν θα είναι δυνατή η καταχώρηση νέων ενταλμάτων." & vbCrLf & _
                "Θα πρέπει στη συνέχεια να ανοίξετε νέα οικονομική χρήση." & vbCrLf & _
                myMod.MSGSure, MsgBoxStyle.YesNo, myMod.MSGActConfirm)
            ' The form closes whatever the answer; Result carries Yes or No.
            Me.Close()
        End If
    End Sub

    Private Sub frmRestAnalysis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ανάλυση χρηματικού υπολοίπου (για τον απολογισμό)"
        grpImage.Text = "Εικόνα εσόδων - εξόδων οικονομικού έτους " & mBudget.BudgetYear
        lblIncomes.Text = "ΕΣΟΔΑ " & mBudget.BudgetYear & ":"
        lblOutcomes.Text = "ΕΞΟΔΑ " & mBudget.BudgetYear & ":"
        ' The previous year's closing balance is labelled with BudgetYear - 1.
        lblPrevRest.Text = "ΧΡΗΜΑΤΙΚΟ ΥΠΟΛΟΙΠΟ 31/12/" & mBudget.BudgetYear - 1 & ":"
        lblCurrentRest.Text = "ΧΡΗΜΑΤΙΚΟ ΥΠΟΛΟΙΠΟ 31/12/" & mBudget.BudgetYear & ":"
        Result = MsgBoxResult.No
        GetBudget()
    End Sub

    ''' <summary>
    ''' Formats columns that exist only after GetBudget has bound the table, which is why it runs
    ''' only when loading succeeded. A closed budget gets locked rows.
    ''' </summary>
    Private Sub BuildGrid()
        Exc = ""
        Try
            grdRestAnalysis.Columns("idFundSource").Visible = False
            grdRestAnalysis.Columns("FundSource").HeaderText = "Θέση χρηματικού υπολοίπου"
            grdRestAnalysis.Columns("Amount").HeaderText = "Ποσό"
            grdRestAnalysis.Columns("FundSource").Width = 340
            grdRestAnalysis.Columns("Amount").Width = 120
            grdRestAnalysis.Columns("Amount").DefaultCellStyle.Format = "C"
            If mBudget.IsClosed Then
                grdRestAnalysis.AllowUserToAddRows = False
                grdRestAnalysis.AllowUserToDeleteRows = False
                Dim R As DataGridViewRow
                For Each R In grdRestAnalysis.Rows
                    R.ReadOnly = True
                Next
            End If
        Catch e As Exception
            Exc = e.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub GetBudget()
        Dim R As DataRow = Nothing
        ' Holds the budget id for usp_GetBudgetInOut; it is added to cmdSP here and removed again
        ' in the Finally block.
        Dim ParamBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", CType(10, VistaDB.VistaDBType), 4, 1)
        Exc = ""
        Try
            ' Empties the shared dataset so the InOut, sources and rest tables are filled fresh
            ' rather than appended to.
            ClearDataset()
            Combo = New ComboBox
            Combo.DropDownStyle = ComboBoxStyle.DropDownList
            Combo.Visible = False
            ' As a child of the grid, the combo's Location is grid-relative, matching the
            ' rectangle from GetCellDisplayRectangle.
            grdRestAnalysis.Controls.Add(Combo)
            cmdTXT.CommandText = "SELECT Title,ID FROM LookupFundSources WHERE isForFirstBudget=0 ORDER BY Title"
            ParamBudget.Value = mBudget.IdBudget
            cmdSP.Parameters.Add(ParamBudget)
            cmdSP.CommandText = "usp_GetBudgetInOut"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "InOut")
            ' Only the first row is read. An empty result throws, which is caught below and
            ' reported.
            R = dsGen.Tables("InOut").Rows(0)
            TotalInclomes = CDec(R("Incomes"))
            TotalOutcomes = CDec(R("Outcomes"))
            Funds = CDec(R("Funds"))
            ' Example: Funds 1000, Incomes 5000, Outcomes 4200 gives InOut 800 and CurrentRest
            ' 1800.
            InOut = TotalInclomes - TotalOutcomes
            CurrentRest = Funds + InOut

            lblAmountIncomes.Text = TotalInclomes.ToString("c")
            lblAmountOutcomes.Text = TotalOutcomes.ToString("c")
            lblAmountRest.Text = InOut.ToString("c")
            lblAmountPrevRest.Text = Funds.ToString("c")
            lblAmountCurrentRest.Text = CurrentRest.ToString("c")

            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "sources")
            For Each R In dsGen.Tables("sources").Rows
                ' Each item keeps the title for display and the ID for the hidden idFundSource
                ' column.
                Combo.Items.Add(New cComboItem(CStr(R("Title")), CInt(R("ID"))))
            Next

            If Not mBudget.IsClosed Then
                ' WHERE 1=0 returns no rows but gives the column schema, so the user starts from
                ' an empty table with a blank FundSource text column.
                cmdTXT.CommandText = "SELECT idFundSource,('') AS FundSource,Amount FROM tblRestAnalysis AS R WHERE 1=0"
                adGen.Fill(dsGen, "rest")
                tblFundSources = dsGen.Tables("rest")
                dsGen.Tables("rest").Columns("Amount").DefaultValue = 0
            Else
                tblFundSources = dsGen.Tables(1)
                lnkAccept.Enabled = False
            End If
            tblFundSources.Columns("Amount").DefaultValue = 0
            grdRestAnalysis.DataSource = tblFundSources
            Sumary = 0
            lblSumary.Text = "Τρέχον σύνολο: " & Sumary.ToString("c")
        Catch e As Exception
            Exc = e.Message
        Finally
            ' Runs on success and failure alike. Clearing the parameters stops a later call from
            ' adding a second @idBudget to cmdSP.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
    End Sub

    ''' <summary>
    ''' Collects every failed rule into one message instead of stopping at the first, and recomputes
    ''' Sumary as a side effect.
    ''' </summary>
    Private Function AnalysisValid() As Boolean
        Dim Valid As Boolean = True
        Dim ErrMsg As String = ""
        Dim blankRow As Boolean = False
        Dim doubleFunds As Boolean = False
        Sumary = 0
        ' Rejects closing when the organization's budget year is the current calendar year or
        ' later.
        If myMod.Organization.Budget.BudgetYear >= Now.Year Then
            Valid = False
            ErrMsg &= "Επιχειρηείτε να κλείσετε τρέχουσα οικονομική χρήση." & vbCrLf
        End If
        For Each R As DataGridViewRow In grdRestAnalysis.Rows
            Sumary = CDec(Sumary + R.Cells("Amount").Value)
            ' The last grid row is skipped because it is the placeholder new row. With three rows,
            ' only indices 0 and 1 are checked for a missing fund source.
            If R.Index < grdRestAnalysis.Rows.Count - 1 And DBNullInteger(R.Cells("idFundSource").Value) = 0 Then blankRow = True
        Next
        For Each DR As DataRow In tblFundSources.Rows
            ' A fund source is duplicated when filtering the table by its id matches more than one
            ' row.
            If tblFundSources.Select("idFundSource=" & DBNullInteger(DR("idFundSource"))).Length > 1 Then
                doubleFunds = True
                Exit For
            End If
        Next
        ' Compared as decimals, so 1799.99 against 1800 fails.
        If Sumary <> CurrentRest Then
            Valid = False
            ErrMsg &= "Το τρέχον σύνολο δεν συμφωνεί με το χρηματικό υπόλοιπο." & vbCrLf
        End If
        If blankRow Then
            Valid = False
            ErrMsg &= "Σε μία τουλάχιστον εγγραφή δεν έχετε επιλέξει θέση χρηματικού υπολοίπου." & vbCrLf
        End If
        If doubleFunds Then
            Valid = False
            ErrMsg &= "Μία τουλάχιστον θέση χρηματικού υπολοίπου έχει οριστεί περισσότερες από μία φορές." & vbCrLf
        End If
        If Not Valid Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & ErrMsg, MsgBoxStyle.Exclamation, MSGActCancel)
        Return Valid
    End Function

    Private Sub lnkAccept_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAccept.LinkClicked
        If Not AnalysisValid() Then Exit Sub
        Result = MsgBox("Πρόκειται να κλείσετε την επιλεγμένη οικονομική χρήση (" & mBudget.BudgetYear & ")." & vbCrLf & _
            "Μετά το κλείσιμο δεν θα είναι δυνατή η καταχώρηση νέων ενταλμάτων." & vbCrLf & _
            "Θα πρέπει στη συνέχεια να ανοίξετε νέα οικονομική χρήση." & vbCrLf & _
            myMod.MSGSure, MsgBoxStyle.YesNo, myMod.MSGActConfirm)
        Me.Close()
    End Sub

    Private Function DBNullString(ByVal INP As Object) As String
        If INP Is DBNull.Value Then Return "" Else Return CStr(INP)
    End Function

    Private Function DBNullInteger(ByVal INP As Object) As Integer
        If INP Is DBNull.Value Then Return 0 Else Return CInt(INP)
    End Function

    ''' <summary>
    ''' Sums Amount over all grid rows and shows the total in green when it equals CurrentRest, red
    ''' otherwise.
    ''' </summary>
    Private Sub CalcSumary()
        Exc = ""
        Try
            Sumary = 0
            For Each R As DataGridViewRow In grdRestAnalysis.Rows
                Sumary = CDec(Sumary + R.Cells("Amount").Value)
            Next
            lblSumary.Text = "Τρέχον σύνολο: " & Sumary.ToString("c")
            If Sumary <> CurrentRest Then
                lblSumary.ForeColor = System.Drawing.Color.Red
            Else
                lblSumary.ForeColor = System.Drawing.Color.Green
            End If
        Catch e As Exception
            Exc = e.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub grdRestAnalysis_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdRestAnalysis.CellBeginEdit
        ' Column 1 is FundSource, following the SELECT order (0 is the hidden id, 2 is Amount).
        If e.ColumnIndex = 1 Then
            Combo.Text = DBNullString(grdRestAnalysis.CurrentRow.Cells("FundSource").Value)
            Combo.Location = grdRestAnalysis.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Location
            Combo.Size = grdRestAnalysis.CurrentCell.Size
            Combo.BringToFront()
            Combo.Visible = True
        End If
    End Sub

    Private Sub grdRestAnalysis_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdRestAnalysis.CellEndEdit
        If e.ColumnIndex = 1 Then
            If Combo.SelectedItem IsNot Nothing Then
                ' Writes the title and id only when the chosen item differs from the row's current
                ' id, leaving an unchanged row untouched.
                If DBNullInteger(grdRestAnalysis.CurrentRow.Cells("idFundSource").Value) <> CType(Combo.SelectedItem, cComboItem).ID Then
                    grdRestAnalysis.CurrentCell.Value = CType(Combo.SelectedItem, cComboItem).Text
                    grdRestAnalysis.CurrentRow.Cells("idFundSource").Value = CType(Combo.SelectedItem, cComboItem).ID
                End If
            End If
        ElseIf e.ColumnIndex = 2 Then
            ' A non-numeric or negative amount is reset to 0, so the totals only see numbers of 0
            ' or more.
            If Not IsNumeric(grdRestAnalysis.CurrentRow.Cells("Amount").Value) Then
                grdRestAnalysis.CurrentRow.Cells("Amount").Value = 0
            Else
                If grdRestAnalysis.CurrentRow.Cells("Amount").Value < 0 Then
                    grdRestAnalysis.CurrentRow.Cells("Amount").Value = 0
                End If
            End If
        End If
        ' Hidden after every edit, whichever column was edited.
        Combo.Visible = False
    End Sub

    Private Sub grdRestAnalysis_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdRestAnalysis.SelectionChanged
        ' The total refreshes when the selection moves, which is usually right after an edit is
        ' committed.
        CalcSumary()
    End Sub
End Class
