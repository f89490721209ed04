' A Windows Forms MDI child that creates or edits one bank deposit for the current budget, using
' the shared connection, commands, adapter and dataset from myMod. On Load the form registers
' itself and Init fills the account, depositor and reason combos from a stored procedure. It then
' either clears the fields for a new entry or loads an existing deposit. Save checks the input
' with FieldsValid, asks for confirmation, runs usp_SaveDeposit, then calls Init again and resets
' or reloads the form. mFormState and mIdDeposit hold the current mode and are changed by
' CreateNew, ClearFields and LoadDeposit.
Imports myMod
Imports VistaDB
Imports VistaDB.Provider
Imports System.Data
Imports System.Globalization

Public Class frmDeposit

    ''' <summary>
    ''' Picks the confirmation text in Save and what Save does after a successful write.
    ''' </summary>
    Private mFormState As FormStates
    Private mIdDeposit As Integer

    ''' <summary>
    ''' Only stores mode and id; lookups and record are loaded later, in the Load event.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, ByVal IdDeposit As Integer)
        mFormState = FormState
        mIdDeposit = IdDeposit
        InitializeComponent()
    End Sub

    Private Sub frmDeposit_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Marks this form as the active one in shared state and refreshes the main toolbar buttons
        ' for it.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmDeposit_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the same key that Load registered and clears the shared fDeposit reference, so a
        ' later open builds a fresh instance.
        If LoadedForms.Count > 0 Then LoadedForms.Remove("fDeposit")
        Deactivating()
        fDeposit = Nothing
    End Sub

    Private Sub frmDeposit_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The shortcuts follow the main window's New and Save buttons and do nothing while those
        ' are disabled; the save shortcut is Ctrl+S without Shift.
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf e.Control And Not e.Shift AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmDeposit_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Init must run before LoadDeposit, because LoadDeposit selects the account among the
        ' items Init adds.
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fDeposit")
        Init()
        If mFormState = FormStates.CreateNew Then
            Me.Text = "Καταθέσεις (νέα εγγραφή)"
            ClearFields()
        Else
            LoadDeposit(mIdDeposit)
        End If
    End Sub

    ''' <summary>
    ''' Switches to create mode without reloading the lookups; ClearFields sets the same mode and id
    ''' again.
    ''' </summary>
    Public Sub CreateNew()
        mFormState = FormStates.CreateNew
        mIdDeposit = 0
        ClearFields()
    End Sub

    ''' <summary>
    ''' Gathers every failed check into one message instead of stopping at the first, and returns
    ''' False if any check fails.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim v As Boolean = True
        Dim vMsg As String = ""
        Dim amt As Decimal = 0D

        ' The deposit year must equal the budget year, so a date in the following year is
        ' rejected.
        If Organization.Budget.BudgetYear <> DateDeposit.Value.Year Then
            v = False
            vMsg &= "Η ημερομηνία της κατάθεσης είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        End If

        If Trim(txtAmount.Text).Length = 0 Then
            v = False
            vMsg &= "Το ποσό της κατάθεσης είναι κενό." & vbCrLf
        ElseIf Not Decimal.TryParse(Trim(txtAmount.Text.Replace("€", "")), NumberStyles.Number, CultureInfo.CurrentCulture, amt) Then
            v = False
            vMsg &= "Το ποσό της κατάθεσης δεν είναι έγκυρος αριθμός." & vbCrLf
        ElseIf amt <= 0 Then
            v = False
            vMsg &= "Το ποσό της κατάθεσης είναι ίσο ή μικρότερο του μηδενός." & vbCrLf
        ElseIf amt > MaxAmount Then
            v = False
            vMsg &= "Το ποσό της κατάθεσης είναι υπερβολικά μεγάλο." & vbCrLf
        End If

        ' These checks read the typed text, so a value not in the list is accepted and sent to the
        ' stored procedure.
        If Trim(cboAccount.Text).Length = 0 Then
            v = False
            vMsg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει λογαριασμό." & vbCrLf
        End If

        If Trim(cboDepositor.Text).Length = 0 Then
            v = False
            vMsg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει καταθέτη." & vbCrLf
        End If

        If Trim(cboReason.Text).Length = 0 Then
            v = False
            vMsg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει αιτιολογία." & vbCrLf
        End If

        If Not v Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & vMsg, vbExclamation + vbOKOnly, MSGActCancel)

        Return v

    End Function

    Public Sub Save()
        Dim idDeposit As Integer
        Dim vBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim vIdDeposit As New VistaDBParameter("@idDeposit", VistaDBType.Int, 4, 1)
        Dim vDateDeposit As New VistaDBParameter("@DateDeposit", VistaDBType.DateTime)
        Dim vAmount As New VistaDBParameter("@Amount", VistaDBType.Decimal)
        Dim vAccount As New VistaDBParameter("@BankAccount", VistaDBType.NVarChar, 150, 1)
        Dim vDepositor As New VistaDBParameter("@Depositor", VistaDBType.NVarChar, 100, 1)
        Dim vReason As New VistaDBParameter("@Reason", VistaDBType.NVarChar, 150, 1)
        Dim vComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 150, 1)
        Dim n As Decimal = 0D

        If Not FieldsValid() Then Exit Sub

        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε μία νέα κατάθεση." & vbCrLf & MSGSure, vbYesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία της επιλεγμένης κατάθεσης." & vbCrLf & MSGSure, vbYesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        idDeposit = 0
        Exc = ""

        Try
            DateDeposit.Focus()

            ' Parsed again with CDec under the current culture; FieldsValid has already accepted
            ' this text.
            n = CDec(Trim(txtAmount.Text.Replace("€", "")))

            vBudget.Value = Organization.Budget.IdBudget
            vIdDeposit.Value = mIdDeposit
            vDateDeposit.Value = DateDeposit.Value
            ' Formatting and parsing back rounds to two decimals, e.g. 12.345 becomes 12.35.
            vAmount.Value = CDec(n.ToString("0.00"))
            vAccount.Value = Trim(cboAccount.Text)
            vDepositor.Value = Trim(cboDepositor.Text)
            vReason.Value = Trim(cboReason.Text)
            vComments.Value = Trim(txtComments.Text)

            ' The shared cmdSP gets these parameters only for this call; the Finally block clears
            ' them, so the next use does not inherit them.
            cmdSP.Parameters.AddRange(New VistaDBParameter() {vIdDeposit, vBudget, vDateDeposit, vAmount, vAccount, vDepositor, vReason, vComments})
            cmdSP.CommandText = "usp_SaveDeposit"

            Conn.Open()

            ' The scalar the procedure returns is taken as the saved deposit's id and used to
            ' reload the record in edit mode.
            idDeposit = cmdSP.ExecuteScalar

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Errors are shown only after the connection has been closed and the parameters cleared.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        Else
            ' Reloading the lookups makes newly typed accounts, depositors or reasons appear in
            ' the combos.
            Init()
            ' Create mode resets the form for another entry; edit mode reloads the saved record
            ' and refreshes the deposits list form if it is open.
            If mFormState = FormStates.CreateNew Then
                CreateNew()
            Else
                LoadDeposit(idDeposit)
                If mIdDeposit > 0 Then
                    If Not fDeposits Is Nothing Then fDeposits.UpdateDeposit(idDeposit)
                End If
            End If
            MsgBox("Η καταχώρηση της κατάθεσης ολοκληρώθηκε επιτυχώς.", vbInformation + vbOKOnly, "Επιτυχία")
        End If

    End Sub

    Private Sub Init()
        Dim rw As DataRow = Nothing
        Dim idBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, Organization.Budget.IdBudget)

        Exc = ""

        Try
            cboAccount.Items.Clear()
            cboDepositor.Items.Clear()
            cboReason.Items.Clear()

            cboAccount.Text = ""
            cboDepositor.Text = ""
            cboReason.Text = ""

            ' Empties the shared dsGen so table indexes 0 to 2 refer to this fill only.
            ClearDataset()

            idBudget.Value = Organization.Budget.IdBudget

            cmdSP.Parameters.Add(idBudget)
            cmdSP.CommandText = "usp_GetDepositsLookups"
            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen)

            ' Tables are named by position, so the procedure must return accounts, depositors and
            ' reasons in that order.
            dsGen.Tables(0).TableName = "Accounts"
            dsGen.Tables(1).TableName = "Depositors"
            dsGen.Tables(2).TableName = "Reasons"

        Catch ex As Exception
            Exc = ex.Message

        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc)
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
            Exit Sub
        End If

        Try

            For Each rw In dsGen.Tables("Accounts").Rows
                ' Account items carry idAccount so SelectComboItem can match them; depositor and
                ' reason items use a fixed 1, since only their text is used.
                cboAccount.Items.Add(New cComboItem(rw("BankAccount"), rw("idAccount")))
            Next rw

            For Each rw In dsGen.Tables("Depositors").Rows
                cboDepositor.Items.Add(New cComboItem(rw("Depositor"), 1))
            Next rw

            For Each rw In dsGen.Tables("Reasons").Rows
                cboReason.Items.Add(New cComboItem(rw("Reason"), 1))
            Next rw

            If cboAccount.Items.Count > 0 Then cboAccount.SelectedIndex = 0
            If cboDepositor.Items.Count > 0 Then cboDepositor.SelectedIndex = 0
            If cboReason.Items.Count > 0 Then cboReason.SelectedIndex = 0

            ' The text is cleared after selecting the first item, so every combo starts out blank.
            cboAccount.Text = ""
            cboDepositor.Text = ""
            cboReason.Text = ""

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc)
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Puts the form into create mode and blanks the inputs; the date is changed only when
    ''' chkPersistDate is unchecked.
    ''' </summary>
    Public Sub ClearFields()
        Me.Text = "Καταθέσεις (νέα εγγραφή)"
        mFormState = FormStates.CreateNew
        mIdDeposit = 0
        cboAccount.Text = ""
        cboDepositor.Text = ""
        cboReason.Text = ""
        txtAmount.Text = ""
        txtComments.Text = ""

        ' A checked chkPersistDate keeps the last date for consecutive entries. Otherwise today is
        ' used, or 31 December of the budget year when today falls outside it, so the default
        ' passes FieldsValid. The string is parsed with the current culture, which must read the
        ' day first.
        If Not chkPersistDate.Checked Then
            If Now.Year <> Organization.Budget.BudgetYear Then
                DateDeposit.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            Else
                DateDeposit.Value = Now
            End If
        End If

        DateDeposit.Focus()

    End Sub

    ''' <summary>
    ''' Selects the first item whose ID matches and leaves the combo unchanged when none does; every
    ''' item is expected to be a cComboItem.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        Dim ci As cComboItem

        For Each ci In CBO.Items
            If ci.ID = ID Then
                CBO.SelectedItem = ci
                CBO.Text = ci.Text
                Exit Sub
            End If
        Next
    End Sub

    Public Sub LoadDeposit(ByVal IdDeposit As Integer)
        Dim sql As String = ""
        Dim rw As DataRow = Nothing

        ' The form is in edit mode even if loading fails below.
        mFormState = FormStates.Edit
        mIdDeposit = IdDeposit

        Exc = ""
        Me.Text = "Καταθέσεις (επεξεργασία)"

        Try
            ClearDataset()
            ' Unchecking re-enables the date picker through chkPersistDate_CheckedChanged.
            chkPersistDate.Checked = False

            sql = "SELECT idDeposit,D.idAccount,BankAccount,DateDeposit,Depositor,Amount,Reason,Comments FROM Deposits AS D "
            sql &= " JOIN BankAccounts as B "
            sql &= " ON D.idAccount=B.idAccount "
            ' The id is an Integer, so the concatenated value is always a plain number.
            sql &= " WHERE idDeposit=" & IdDeposit

            cmdTXT.CommandText = sql
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            adGen.Fill(dsGen, "deposit")

            ' If no row matches, Rows(0) throws, and the error is logged and shown below.
            rw = dsGen.Tables("deposit").Rows(0)

            DateDeposit.Value = rw("DateDeposit")
            SelectComboItem(cboAccount, rw("idAccount"))
            ' Depositor and reason are set as text only; no list item is selected.
            cboDepositor.Text = rw("Depositor")
            cboReason.Text = rw("Reason")
            ' Shown in the current culture's currency format; focusing the box strips the euro
            ' sign again.
            txtAmount.Text = CDec(rw("Amount")).ToString("C")
            txtComments.Text = rw("Comments")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        End If

    End Sub

    Private Sub txtAmount_GotFocus(sender As Object, e As System.EventArgs) Handles txtAmount.GotFocus
        ' Leaves the bare number for editing; ShowEuro formats it again on Enter or Leave.
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAmount_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ShowEuro(txtAmount)
        End If
    End Sub

    Private Sub txtAmount_Leave(sender As Object, e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
    End Sub

    Private Sub chkPersistDate_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPersistDate.CheckedChanged
        ' The date picker stays locked while the date is being kept.
        DateDeposit.Enabled = Not chkPersistDate.Checked
    End Sub

End Class
