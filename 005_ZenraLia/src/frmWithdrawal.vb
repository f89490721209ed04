' Lets the user enter a new bank withdrawal or edit an existing one, and writes it through the
' stored procedure usp_SaveWithdrawal. Load first calls Init to fill the account and reason combos
' for the current budget, then either blanks the fields or reads one record with LoadWithdraw.
' Save validates with FieldsValid, asks for confirmation and writes the record, then refreshes the
' lookups and either clears for the next entry or reloads the saved row. The shared connection,
' commands, adapter, dataset and the Exc message string are reused by every database step, so each
' step clears its parameters when it ends.
Imports VistaDB.Provider

Public Class frmWithdrawal

    ''' <summary>
    ''' Decides whether Save asks about a new or a changed withdrawal, and whether the form is
    ''' cleared or reloaded after saving.
    ''' </summary>
    Private mFormState As FormStates
    Private mIdWithdraw As Integer
    ''' <summary>
    ''' Stays Nothing until a member is loaded or set, and FieldsValid rejects the save while it is
    ''' Nothing.
    ''' </summary>
    Private Member As cMember

    ''' <summary>
    ''' Only stores the mode and id here; the Load handler acts on them once the controls exist.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, ByVal IdWithdraw As Integer)
        mFormState = FormState
        mIdWithdraw = IdWithdraw
        InitializeComponent()
    End Sub

    Private Sub frmWithdrawal_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmWithdrawal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The entry is removed only when the shared registry holds any forms at all.
        If LoadedForms.Count > 0 Then
            LoadedForms.Remove("fWithdrawal")
        End If
        Deactivating()
        ' Clearing the shared reference lets the next request create a fresh instance.
        fWithdrawal = Nothing
    End Sub

    Private Sub frmWithdrawal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+N and Ctrl+S follow the main window's New and Save buttons, so a shortcut does
        ' nothing when that button is disabled; Ctrl+Shift+S is not treated as save.
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then
                CreateNew()
            End If
        ElseIf e.Control And (Not e.Shift) AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then
                Save()
            End If
        End If
    End Sub

    Private Sub frmWithdrawal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MdiParent = fMain
        LoadedForms.Add(Me, "fWithdrawal")
        ' Lookups must be loaded before LoadWithdraw, because SelectComboItem can only pick an
        ' account that is already in the list.
        Init()
        If mFormState = FormStates.CreateNew Then
            Me.Text = "Αναλήψεις (νέα εγγραφή)"
            ClearFields()
        Else
            LoadWithdraw(mIdWithdraw)
        End If

    End Sub

    Public Sub CreateNew()
        mFormState = FormStates.CreateNew
        mIdWithdraw = 0
        ClearFields()
    End Sub

    Private Function FieldsValid() As Boolean
        ' All failed checks are gathered into one message instead of stopping at the first.
        Dim Retval As Boolean = True
        Dim Msg As String = ""

        ' For example, with budget year 2024 a date in December 2023 fails here.
        If Organization.Budget.BudgetYear <> DateWithdraw.Value.Year Then
            Retval = False
            Msg += "Η ημερομηνία της ανάληψης είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        End If

        ' The amount checks are chained, so CDec is tried only on non-empty text.
        If Trim(txtAmount.Text).Length = 0 Then
            Retval = False
            Msg += "Το ποσό της ανάληψης είναι κενό." & vbCrLf
        ElseIf CDec(Trim(txtAmount.Text)) <= 0 Then
            Retval = False
            Msg += "Το ποσό της ανάληψης είναι ίσο ή μικρότερο του μηδενός." & vbCrLf
        ElseIf CDec(Trim(txtAmount.Text)) > MaxAmount Then
            Retval = False
            Msg += "Το ποσό της ανάληψης είναι υπερβολικά μεγάλο." & vbCrLf
        End If

        If Trim(cboAccount.Text).Length = 0 Then
            Retval = False
            Msg += "Δεν έχετε επιλέξει ή πληκτρολογήσει λογαριασμό." & vbCrLf
        End If

        If Member Is Nothing Then
            Retval = False
            Msg += "Δεν έχετε επιλέξει το μέλος που έκανε την ανάληψη." & vbCrLf
        End If

        If Trim(cboReason.Text).Length = 0 Then
            Retval = False
            Msg += "Δεν έχετε επιλέξει ή πληκτρολογήσει αιτιολογία." & vbCrLf
        End If

        If Not Retval Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & Msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return Retval
    End Function

    Public Sub Save()

        Dim p0 As VistaDBParameter
        Dim p1 As VistaDBParameter
        Dim p2 As VistaDBParameter
        Dim p3 As VistaDBParameter
        Dim p4 As VistaDBParameter
        Dim p5 As VistaDBParameter
        Dim p6 As VistaDBParameter
        Dim p7 As VistaDBParameter
        Dim Amount As Decimal
        Dim NewID As Integer = 0

        If Not FieldsValid() Then
            Exit Sub
        End If

        ' A No answer leaves the form and the database unchanged.
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε μία νέα ανάληψη." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία της επιλεγμένης ανάληψης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        p0 = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        p1 = New VistaDBParameter("@idWithdraw", VistaDBType.Int, 4, 1)
        p2 = New VistaDBParameter("@DateWithdraw", VistaDBType.DateTime)
        p3 = New VistaDBParameter("@Amount", VistaDBType.Money)
        p4 = New VistaDBParameter("@BankAccount", VistaDBType.NChar, 150, 1)
        p5 = New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        p6 = New VistaDBParameter("@Reason", VistaDBType.NChar, 150, 1)
        p7 = New VistaDBParameter("@Comments", VistaDBType.NChar, 150, 1)
        Amount = 0
        Exc = ""

        Try
            ' Moving focus to the date picker makes a focused amount box lose focus first, so its
            ' Leave handler runs before the text is read; the euro sign is then stripped before
            ' conversion.
            DateWithdraw.Focus()
            Amount = Trim(txtAmount.Text.Replace("€", ""))
            p0.Value = Organization.Budget.IdBudget
            p1.Value = mIdWithdraw
            p2.Value = DateWithdraw.Value
            ' Formatting with "0.00" caps the amount at two decimals, e.g. 12.5 becomes "12.50"
            ' and is stored as 12.50.
            p3.Value = CDec(Amount.ToString("0.00"))
            p4.Value = Trim(cboAccount.Text)
            p5.Value = Member.IdMember
            p6.Value = Trim(cboReason.Text)
            p7.Value = Trim(txtComments.Text)
            cmdSP.Parameters.AddRange(New VistaDBParameter() {p1, p0, p2, p3, p4, p5, p6, p7})
            cmdSP.CommandText = "usp_SaveWithdrawal"
            Conn.Open()
            ' The procedure's scalar result is used as the id to reload after an edit.
            NewID = cmdSP.ExecuteScalar
        Catch excThrown As Exception
            Exc = excThrown.Message
        Finally
            Conn.Close()
            ' Clearing in Finally stops these parameters from leaking into the next use of the
            ' shared command, even after an error.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' Init also clears Member and the combo texts, so it must run before CreateNew or
        ' LoadWithdraw refills the form.
        Init()

        If mFormState = FormStates.CreateNew Then
            CreateNew()
        Else
            LoadWithdraw(NewID)
            ' After LoadWithdraw(NewID) mIdWithdraw equals NewID, so editing record 17 that
            ' returns 17 passes this check and the open list form updates row 17.
            If mIdWithdraw > 0 AndAlso fWithdrawals IsNot Nothing Then
                fWithdrawals.UpdateWithdrawal(NewID)
            End If
        End If

        MsgBox("Η καταχώρηση της ανάληψης ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")

    End Sub

    Private Sub Init()

        ' The single parameter limits the accounts and reasons to the current budget.
        Dim p0 As VistaDBParameter
        p0 = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim R As DataRow = Nothing
        Exc = ""

        Try
            cboAccount.Items.Clear()
            cboReason.Items.Clear()
            cboAccount.Text = ""
            cboReason.Text = ""
            Member = Nothing
            ClearDataset()
            p0.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(p0)
            cmdSP.CommandText = "usp_GetWithdrawsLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure's two result sets are named here so the loops below can find them by
            ' name.
            dsGen.Tables(0).TableName = "Accounts"
            dsGen.Tables(1).TableName = "Reasons"
        Catch excThrown As Exception
            Exc = excThrown.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        Try
            For Each R In dsGen.Tables("Accounts").Rows
                ' Each account item keeps its idAccount, which SelectComboItem later matches
                ' against.
                cboAccount.Items.Add(New cComboItem(R("BankAccount"), R("idAccount")))
            Next
            For Each R In dsGen.Tables("Reasons").Rows
                cboReason.Items.Add(New cComboItem(R("Reason"), 1))
            Next
            ' The first item is selected and the text then blanked, so both boxes start empty
            ' while still holding their lists.
            If cboAccount.Items.Count > 0 Then
                cboAccount.SelectedIndex = 0
            End If
            If cboReason.Items.Count > 0 Then
                cboReason.SelectedIndex = 0
            End If
            cboAccount.Text = ""
            cboReason.Text = ""
        Catch excThrown As Exception
            Exc = excThrown.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub

    Public Sub ClearFields()
        ' Resets the form to create mode as well as blanking it, which is why CreateNew and Save
        ' depend on it.
        Me.Text = "Αναλήψεις (νέα εγγραφή)"
        mFormState = FormStates.CreateNew
        mIdWithdraw = 0
        cboAccount.Text = ""
        Member = Nothing
        lblMember.Text = ""
        cboReason.Text = ""
        txtAmount.Text = ""
        txtComments.Text = ""
        ' With the date pinned, the previous date is kept for a run of entries.
        If Not chkPersistDate.Checked Then
            ' When today is outside the budget year the default becomes 31/12 of that year, e.g.
            ' budget 2023 opened in 2024 gives 31/12/2023, so the default date passes the year
            ' check in FieldsValid.
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                Me.DateWithdraw.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            Else
                Me.DateWithdraw.Value = Date.Now
            End If
        End If
        DateWithdraw.Focus()
    End Sub

    ''' <summary>
    ''' Selects the first item whose ID matches; if none matches the combo is left as it was.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        For Each p As cComboItem In CBO.Items
            If p.ID = ID Then
                CBO.SelectedItem = p
                CBO.Text = p.Text
                Exit Sub
            End If
        Next
    End Sub

    Public Sub LoadWithdraw(ByVal IdWithdraw As Integer)
        Dim Sql As String = ""
        Dim R As DataRow = Nothing
        mFormState = FormStates.Edit
        mIdWithdraw = IdWithdraw
        Exc = ""
        Me.Text = "Αναλήψεις (επεξεργασία)"
        Try
            ClearDataset()
            ' Unchecking re-enables the date picker through the CheckedChanged handler, so a
            ' loaded date can be edited.
            chkPersistDate.Checked = False
            Sql = "SELECT idWithdraw,WD.idMember,WD.idAccount,BankAccount,DateWithdraw,LastName," & _
                    "FirstName,FatherName,('') AS Member,Amount,Reason,WD.Comments FROM WithDrawals AS WD "
            Sql += " JOIN BankAccounts as B "
            Sql += " ON WD.idAccount=B.idAccount "
            Sql += " JOIN tblMembers AS M "
            Sql += " ON WD.idMember=M.idMember "
            ' The id is an Integer, so only a number can end up in this clause.
            Sql += " WHERE idWithdraw=" & IdWithdraw
            cmdTXT.CommandText = Sql
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "withdraw")
            ' When no row matches, Rows(0) throws and the error is reported below instead of
            ' loading a partial record.
            R = dsGen.Tables("withdraw").Rows(0)
            DateWithdraw.Value = R("DateWithdraw")
            SelectComboItem(cboAccount, R("idAccount"))
            Member = New cMember
            Member.IdMember = R("idMember")
            Member.FirstName = R("FirstName")
            Member.LastName = R("LastName")
            Member.FatherName = R("FatherName")
            cboReason.Text = R("Reason")
            ' The "C" format shows the amount in the current culture's currency style; the focus
            ' and leave handlers add or strip the euro sign when the box is edited.
            txtAmount.Text = CDec(R("Amount")).ToString("C")
            txtComments.Text = R("Comments")
            lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
        Catch excThrown As Exception
            Exc = excThrown.Message
        Finally
            ' Unlike Save and Init, no parameters are cleared here because the text command uses
            ' none.
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Public so another form can supply the chosen member; the label shows id, names and father's
    ''' name.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember)
        Member = LST
        lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
    End Sub

    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        ' Removing the euro sign on focus leaves a plain number for the user to edit.
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        ' Enter reformats the amount through ShowEuro just as leaving the box does.
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Enter Then
            ShowEuro(txtAmount)
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
    End Sub

    Private Sub chkPersistDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPersistDate.CheckedChanged
        ' A pinned date cannot be changed by hand until the box is unchecked.
        Me.DateWithdraw.Enabled = Not chkPersistDate.Checked
    End Sub

    Private Sub btnMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMember.Click
        ' Only one members index is kept; when it is already open it is pointed back at this form
        ' and brought forward.
        If fMembersIndex Is Nothing Then
            fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
            fMembersIndex.StartPosition = FormStartPosition.CenterScreen
            fMembersIndex.MdiParent = fMain
            fMembersIndex.Show()
        Else
            fMembersIndex.Opener = Me
            fMembersIndex.Activate()
        End If
    End Sub
End Class
