' Turns the in-memory draft table IncomesTemp into income invoices and handles the income form's
' input controls. PrepareToCreateIncomeInvoices locks the UI and starts BGW. On the worker thread,
' CreateIncomeInvoices calls SaveIncomesTemp, reads the draft back through usp_GetIncomesTemp and
' registers each row through a stored procedure inside one transaction. BGW_RunWorkerCompleted
' then unlocks the UI and reports through the shared Exc string. The other handlers cascade the
' budget code, sub-code and income type combos, which decide whether the payer is a member, a
' friend, a customer or a free-text source, and they edit or clear draft rows in memory.
' IsPopulating is the shared flag that keeps the grid's selection handler quiet while data is
' replaced.
Imports System.Web.Services
Imports System.Threading
Imports ZenraLia.cClasses
Imports ZenraLia.myMod
Imports VistaDB
Imports VistaDB.Provider
Partial Public Class frmIncome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses what btnPayer opens. cboIncomeType_SelectedIndexChanged sets it and btnPayer_Click
    ''' reads it; None gives the button no action.
    ''' </summary>
    Public Enum ButtonPurposes
        None = 0
        Members = 1
        Friends = 2
        Customers = 3
    End Enum
    ''' <summary>
    ''' Set with SetMember and the income-type handler to mark whether the chosen person came from
    ''' the member list or the friend list. None is 2 here, so a field of this type that was never
    ''' assigned holds 0, which is Members.
    ''' </summary>
    Public Enum IndexPurposes
        Members = 0
        Friends = 1
        None = 2
    End Enum
    ''' <summary>
    ''' Matches UpdateProgress, so that method can re-invoke itself on the UI thread.
    ''' </summary>
    Private Delegate Sub DLGProgress(ByVal MSG As String)
    ''' <summary>
    ''' Runs on the UI thread before posting. It shows the progress window, sets IsInserting,
    ''' disables every control that could edit the draft or start a second run, clears IsAborted and
    ''' the entry fields, then starts BGW. BGW_RunWorkerCompleted undoes each of these steps, so a
    ''' control disabled here must also be re-enabled there.
    ''' </summary>
    Private Sub PrepareToCreateIncomeInvoices()
        PROG.Show()
        PROG.Hint = "Ενταλματοποίηση. Παρακαλώ περιμένετε..."
        PROG.Progress = ""
        IsInserting = True
        fMain.btnNew.Enabled = False
        fMain.btnSave.Enabled = False
        btnAddToTemp.Enabled = False
        MNU.Enabled = False
        grdInvoices.Enabled = False
        IsAborted = False
        ClearFields()
        pnlIncome.Enabled = False
        ' RunWorkerAsync throws if BGW is still busy; disabling MNU and the buttons above keeps a
        ' second start from reaching this line.
        BGW.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Called from the worker thread by CreateIncomeInvoices. When PROG belongs to another thread,
    ''' the call is marshalled through Me.Invoke, which blocks the worker until the UI thread has
    ''' run this method again and taken the Else branch.
    ''' </summary>
    Private Sub UpdateProgress(ByVal MSG As String)
        If PROG.InvokeRequired = True Then
            Dim D As New DLGProgress(AddressOf UpdateProgress)
            Me.Invoke(D, New Object() {MSG})
        Else
            PROG.Progress = MSG
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. CreateIncomeInvoices catches its database errors into Exc, so
    ''' the completed handler reads Exc rather than e.Error.
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        CreateIncomeInvoices()
    End Sub

    ''' <summary>
    ''' Back on the UI thread. It rebinds the grid to IncomesTemp, which CreateIncomeInvoices
    ''' replaced with the reloaded table and emptied on success, and it re-enables what
    ''' PrepareToCreateIncomeInvoices disabled.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        PROG.Hide()
        grdInvoices.DataSource = IncomesTemp
        IsInserting = False
        fMain.btnNew.Enabled = True
        fMain.btnSave.Enabled = True
        btnAddToTemp.Enabled = True
        MNU.Enabled = True
        grdInvoices.Enabled = True
        pnlIncome.Enabled = True

        ' When Exc is set, the entry fields are left as they are. After an abort the fields are
        ' still cleared but the success message is suppressed.
        If Exc.Length > 0 Then
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ClearFields()
            If Not IsAborted Then
                MsgBox("Όλα τα εντάλματα είσπραξης καταχωρήθηκαν με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub

    ''' <summary>
    ''' SaveIncomesTemp(True) runs first and the rows are then read back with usp_GetIncomesTemp, so
    ''' the rows posted are those returned from the database, not the grid's in-memory copy.
    ''' IsAborted is polled between steps and before each row. Each Thread.Sleep pauses the worker
    ''' briefly after a progress message.
    ''' </summary>
    Private Sub CreateIncomeInvoices()
        If IsAborted Then Exit Sub

        UpdateProgress("Αποθήκευση προχείρου...")
        SaveIncomesTemp(True)
        UpdateProgress("Αποθήκευση προχείρου ολοκληρώθηκε.")
        Thread.Sleep(500)
        If IsAborted Then Exit Sub

        ' Checked right after SaveIncomesTemp, so a failure reported there stops the run before
        ' any database work. Exc is reset below.
        If Exc.Length > 0 Then Exit Sub
        Dim Row As DataRow = Nothing
        ' Each parameter object is created once and added to CM once; only its Value changes from
        ' row to row, and every ExecuteScalar in the loop reuses them.
        Dim ICM As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim IIT As New VistaDBParameter("@idIncomeType", VistaDBType.Int, 4, 1)
        Dim IDB As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim IMP As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        Dim IFR As New VistaDBParameter("@idFriend", VistaDBType.Int, 4, 1)
        Dim ISU As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        Dim ISR As New VistaDBParameter("@IncomeSource", VistaDBType.NVarChar, 100, 1)
        Dim AMT As New VistaDBParameter("@Amount", VistaDBType.Decimal)
        Dim FPA As New VistaDBParameter("@FPA", VistaDBType.Decimal)
        Dim IDU As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        Dim ATX As New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1)
        Dim CMT As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)
        Dim RCP As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 50, 1)
        Dim DTI As New VistaDBParameter("@DateIncome", VistaDBType.Date)
        ' After the loop, IID holds the id of the last invoice created, ITT the first, and CNT the
        ' number posted. NID holds the current call's result.
        Dim IID As Long = 0
        Dim AMN As Decimal = 0
        Dim TAM As Decimal = 0
        Dim CNT As Integer = 0
        Dim ITT As Long = 0
        Dim NID As Long = 0

        Dim CN As VistaDBConnection = Nothing
        Dim CM As VistaDBCommand = Nothing    'Data retrieval
        Dim CT As VistaDBCommand = Nothing    'Temp clearing
        Dim DA As VistaDBDataAdapter = Nothing
        Dim DS As DataSet = Nothing
        Dim TR As VistaDBTransaction = Nothing

        Exc = ""
        If IsAborted Then Exit Sub

        Try
            CN = New VistaDBConnection
            CM = New VistaDBCommand
            CT = New VistaDBCommand
            DA = New VistaDBDataAdapter
            DS = New DataSet

            CN.ConnectionString = Conn.ConnectionString
            CM.CommandType = CommandType.StoredProcedure
            CT.CommandType = CommandType.Text
            CM.Connection = CN
            CT.Connection = CN
            ' Keeps grdInvoices_SelectionChanged from loading fields while IncomesTemp is
            ' replaced; Finally resets it.
            IsPopulating = True
            CM.Parameters.Clear()

            ' An Exit Sub inside the Try still runs Finally, which closes the connection.
            If IsAborted Then Exit Sub
            CM.CommandText = "usp_GetIncomesTemp"
            DA.SelectCommand = CM
            UpdateProgress("Ανάκτηση προχείρου.")
            Thread.Sleep(500)

            CN.Open()
            DA.Fill(DS, "temp")
            ' IncomesTemp now refers to the freshly filled table, so the grid rebinding in
            ' BGW_RunWorkerCompleted shows the database draft.
            IncomesTemp = DS.Tables("temp")
            ' Added only after the fill, because the same command object ran usp_GetIncomesTemp
            ' with no parameters.
            CM.Parameters.AddRange(New VistaDBParameter() { _
                                  ICM, IIT, IDB, ISU, RCP, IMP, IFR, _
                                  ISR, AMT, FPA, IDU, ATX, CMT, DTI})
            CM.CommandText = "usp_CreateIncomeInvoice"
            ' The budget id is the same for every row, so it is set once, outside the loop.
            ICM.Value = Organization.Budget.IdBudget
            UpdateProgress("Προετοιμασία....")
            Thread.Sleep(500)
            LogUserAction(UserActions.InitiatteIncomesFromTemp, "", False)
            TR = CN.BeginTransaction()
            CM.Transaction = TR
            CT.Transaction = TR
            ' Rows are registered in the order usp_GetIncomesTemp returns them, one ExecuteScalar
            ' per row, inside one transaction that also covers the clearing below.
            For Each Row In IncomesTemp.Rows
                ' Exiting here leaves TR set, so Finally rolls back every invoice already created
                ' in this run.
                If IsAborted Then Exit Sub

                IIT.Value = Row.Item("idIncomeType")
                IDB.Value = Row.Item("idDrawingBudget")
                IMP.Value = Row.Item("idMember")
                IFR.Value = Row.Item("idFriend")
                ISU.Value = Row.Item("idSupplier")
                ' A free-text income source is sent only when the row has no supplier, member or
                ' friend; otherwise an empty string is passed. For example, a row with idMember 12
                ' and a filled IncomeSource posts an empty source.
                If Row.Item("idSupplier") = 0 And Row.Item("idMember") = 0 And Row.Item("idFriend") = 0 Then
                    ISR.Value = Row.Item("IncomeSource")
                Else
                    ISR.Value = ""
                End If
                AMT.Value = Row.Item("Amount")
                FPA.Value = Row.Item("FPA")
                IDU.Value = LoggedUser.IdUser
                RCP.Value = Row.Item("Receipt")
                ' The @AmountText value is built from the row's amount by TXT.LongToEuroFullText.
                ATX.Value = TXT.LongToEuroFullText(CDec(Row.Item("Amount")), EuroTextFormats.FirstPerson)
                CMT.Value = Row.Item("Comments")
                DTI.Value = Row.Item("DateIncome")
                ' The scalar returned by usp_CreateIncomeInvoice is taken as the new invoice's id.
                NID = CM.ExecuteScalar()
                CNT = CNT + 1
                ' ITT is set from the first row only and IID from every row. If three rows return
                ' 501, 502 and 503, the logged range runs from 501 to 503.
                If ITT = 0 Then ITT = NID
                IID = NID
                UpdateProgress("Καταχωρήθηκαν " & CNT & " από " & IncomesTemp.Rows.Count & " εντάλματα.")
            Next

            UpdateProgress("Η καταχώρηση ολοκληρώθηκε.")
            Thread.Sleep(500)

            UpdateProgress("Εκκαθάριση προχείρου...")
            Thread.Sleep(300)
            ' The whole IncomesTemp table is deleted only after every row has been registered. An
            ' exception or abort earlier in the loop rolls back the rows already registered and
            ' leaves the draft untouched in the database.
            CT.CommandText = "DELETE FROM IncomesTemp"
            CT.ExecuteNonQuery()
            TR.Commit()
            ' Clearing TR after the commit keeps Finally from rolling back a committed
            ' transaction.
            TR = Nothing
            ' Logged on the shared connection, which cannot write while the transaction holds the file.
            LogUserAction(UserActions.CreateIncomesFromTemp, "ΑΠΟ " & ITT & " ΕΩΣ " & IID, False)
            ' The in-memory draft is emptied to match the deleted table, and SelRow no longer
            ' points at a grid row.
            IncomesTemp.Clear()
            SelRow = Nothing
            UpdateProgress("Ολοκληρώθηκε.")
            Thread.Sleep(300)
        Catch ex As Exception
            ' Only the message is kept. BGW_RunWorkerCompleted shows it and LogError below records
            ' it.
            Exc = ex.Message
        Finally
            IsPopulating = False
            ' TR is still set here only after an exception or an abort inside the transaction.
            If TR IsNot Nothing Then TR.Rollback()
            CN.Close()
            CM.Parameters.Clear()
        End Try
        IsPopulating = False
        If Exc.Length > 0 Then LogError(New StackTrace(), Me.Name, Exc, "")
    End Sub

    ''' <summary>
    ''' Removes the selected grid row from the in-memory IncomesTemp only, matched by its idIncome;
    ''' the database is not touched here. If no row or more than one row matches, nothing is
    ''' removed, but selection and fields are still cleared. A missing SelRow falls into the Catch
    ''' and is shown as an error.
    ''' </summary>
    Private Sub DeleteTempRow()
        Dim Rows() As DataRow = Nothing
        Exc = ""
        Try
            Rows = IncomesTemp.Select("idIncome=" & SelRow.Cells("idIncome").Value)
            If Rows.Length = 1 Then IncomesTemp.Rows.Remove(Rows(0))
            SelRow = Nothing
            ClearFields()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    
    ''' <summary>
    ''' Empties only the in-memory draft, like DeleteTempRow; no database call is made.
    ''' </summary>
    Private Sub ClearTempIncomes()
        Exc = ""
        Try
            IncomesTemp.Clear()
            SelRow = Nothing
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Takes the picked list item as the payer and shows its text and subitems 1 to 3 in
    ''' lblCustomer, so the item must carry at least four subitems.
    ''' </summary>
    Public Sub SetCustomer(ByVal LST As ListViewItem)
        Customer = LST
        lblCustomer.Text = Customer.Text & ": " & Customer.SubItems(1).Text & _
                     ", Α.Φ.Μ.: " & Customer.SubItems(2).Text & ", Δ.Ο.Υ.: " & Customer.SubItems(3).Text
    End Sub
    ''' <summary>
    ''' Suppliers and customers share the Customer field and the payer label.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        SetCustomer(LST)
    End Sub

    ''' <summary>
    ''' Stores the picked person. IndexPurpose records which list the person came from, and the
    ''' label shows id, last name, first name and father's name.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember, ByVal IndexPurpose As IndexPurposes)
        Member = LST
        mIndexPurpose = IndexPurpose
        lblCustomer.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & _
                     "   Όνομα πατέρα: " & Member.FatherName
    End Sub

    Private Sub chkPersistDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The date field is editable only while chkPersistDate is unchecked.
        DateIncome.Enabled = chkPersistDate.Checked = False
    End Sub

    Private Sub btnMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Delete needs exactly one selected row because DeleteTempRow works on SelRow. Posting and
        ' export need at least one row.
        mnuDelete.Enabled = grdInvoices.SelectedRows.Count = 1
        mnuCreateInvoices.Enabled = grdInvoices.Rows.Count > 0
        mnuExportToExcel.Enabled = grdInvoices.Rows.Count > 0
    End Sub
    
    Private Sub btnAddToTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToTemp.Click
        AddToTemp()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' DeleteTempRow runs only after a Yes; it changes only the in-memory draft, which the
        ' prompt tells the user.
        If MsgBox("Πρόκειται να διαγραφεί η επιλεγμένη εγγραφή. Ωστόσο, το πρόχειρο θα ενημερωθεί μόνο όταν θα κάνετε Αποθήκευση προχείρου." & vbCrLf & MSGSure, _
            MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteTempRow()
        End If
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        SaveIncomesTemp(False)
    End Sub

    Private Sub mnuEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmpty.Click
        If MsgBox("Πρόκειται να αδειάσει το πρόχειρο. Ωστόσο, το πρόχειρο θα ενημερωθεί μόνο όταν θα κάνετε Αποθήκευση προχείρου." & vbCrLf & MSGSure, _
            MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ClearTempIncomes()
        End If
    End Sub

    Private Sub grdInvoices_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdInvoices.DataBindingComplete
        ' Without this, binding would leave a row selected, and SelectionChanged would load it
        ' into the entry fields.
        grdInvoices.ClearSelection()
    End Sub

    Private Sub grdInvoices_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdInvoices.SelectionChanged
        ' SelRow tracks the first selected row; with no selection the entry fields are cleared.
        If IsPopulating Then Exit Sub
        If grdInvoices.SelectedRows.Count > 0 Then
            SelRow = grdInvoices.SelectedRows(0)
            ShowTempData()
        Else
            ClearFields()
        End If
    End Sub

    ''' <summary>
    ''' Posting starts only on Yes; the prompt also suggests making a backup first.
    ''' </summary>
    Private Sub mnuCreateInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateInvoices.Click
        If MsgBox("Έχετε επιλέξει την καταχώρηση όλων των ενταλμάτων από το πρόχειρο. Τα εντάλματα είσπραξης θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά." & vbCrLf & vbCrLf & _
            "Προτείνουμε να δημιουργήσετε αντίγραφο ασφαλείας πριν την ενέργεια αυτή." & vbCrLf & _
            "Θλεκετε να συνεχίσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then PrepareToCreateIncomeInvoices()
    End Sub

    ''' <summary>
    ''' Root of the combo cascade. Each change first resets the payer, receipt, FPA and income-type
    ''' state, so nothing from the previous code survives. A cumulator code fills cboChild with its
    ''' sub-codes behind a placeholder with ID 0. A plain code fills cboIncomeType directly from
    ''' tblIncomeTypes. A selected item with ID 0 leaves everything disabled.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        Dim CMC As cComboItem = Nothing
        Dim DRS As DataRow = Nothing
        Dim CMS As cComboItem = Nothing
        Dim CMB As cComboItem = Nothing
        Dim DRT As DataRow = Nothing
        Dim CMT As cComboItem = Nothing

        If IsPopulating Then Exit Sub
        lblCustomer.Text = ""
        txtReceipt.Text = ""
        txtFPA.Text = ""
        cboIncomeSource.SelectedIndex = 0
        Member = Nothing
        Customer = Nothing
        mIndexPurpose = IndexPurposes.None
        cboIncomeSource.Enabled = False
        cboIncomeType.Items.Clear()
        cboChild.Items.Clear()
        ' Index 0 is always a blank item with ID 0, which cboIncomeType_SelectedIndexChanged
        ' treats as no type chosen.
        cboIncomeType.Items.Add(New cComboItem("", 0))
        cboIncomeType.SelectedIndex = 0
        cboChild.Enabled = False
        btnNewType.Enabled = False
        cboIncomeType.Enabled = False
        ResetPayerPanel()
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                CMC = CType(cboBudgetCodes.SelectedItem, cComboItem)
                DRS = Nothing
                CMS = Nothing
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
                ' Sub-codes are the rows of tblBudgetCodes whose CumulateTo equals the parent's
                ' ID, sorted by title. For example, a cumulator with ID 7 lists every code whose
                ' CumulateTo is 7, each shown as code and title.
                For Each DRS In tblBudgetCodes.Select("CumulateTo=" & CMC.ID, "Title ASC")
                    CMS = New cComboItem
                    CMS.ID = DRS.Item("idDrawingBudget")
                    CMS.Text = DRS.Item("BudgetCode") & ": " & DRS.Item("Title")
                    CMS.Title = DRS.Item("BudgetCode") & ": " & DRS.Item("Title")
                    CMS.IsCumulator = False
                    cboChild.Items.Add(CMS)
                Next
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True
            Else
                CMB = CType(cboBudgetCodes.SelectedItem, cComboItem)
                DRT = Nothing
                CMT = Nothing
                For Each DRT In tblIncomeTypes.Select("idDrawingBudget=" & CMB.ID, "Title ASC")
                    CMT = New cComboItem(DRT)
                    ' Each type carries its payer rule. A member or friend requirement shows a
                    ' person list, with member taking precedence when both flags are set; a
                    ' supplier requirement shows the customer picker.
                    CMT.ShowCustomer = DRT.Item("ReqSupplierID")
                    CMT.ShowList = DRT.Item("ReqMemberID") Or DRT.Item("ReqFriendID")
                    If DRT.Item("ReqMemberID") Then
                        CMT.ListType = cComboItem.ListTypes.Members
                    ElseIf DRT.Item("ReqFriendID") Then
                        CMT.ListType = cComboItem.ListTypes.Friends
                    Else
                        CMT.ListType = cComboItem.ListTypes.None
                    End If
                    cboIncomeType.Items.Add(CMT)
                Next
                cboIncomeType.Enabled = True
                btnNewType.Enabled = True
            End If
        End If

    End Sub
    
    ''' <summary>
    ''' Resets the payer state, then configures it from the chosen type. The list check comes before
    ''' the customer check, so a type that requires both a person and a supplier gets the person
    ''' picker. Receipt and FPA are enabled only for customers. The free-text source is enabled only
    ''' when no payer is needed or no type is chosen, which matches CreateIncomeInvoices sending a
    ''' source only when all payer ids are 0.
    ''' </summary>
    Private Sub cboIncomeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIncomeType.SelectedIndexChanged
        Dim CMT As cComboItem
        If IsPopulating Then Exit Sub
        CMT = CType(cboIncomeType.SelectedItem, cComboItem)
        mIndexPurpose = IndexPurposes.None
        ButtonPurpose = ButtonPurposes.None
        lblCustomer.Text = ""
        txtFPA.Enabled = False
        txtReceipt.Enabled = False
        ResetPayerPanel()
        Member = Nothing
        Customer = Nothing
        If CMT.ID > 0 Then
            pnlPayer.Enabled = True
            If CMT.ShowList = True Then
                If CMT.ListType = cComboItem.ListTypes.Members Then
                    lblPayer.Text = "Μέλος:"
                    ButtonPurpose = ButtonPurposes.Members
                    mIndexPurpose = IndexPurposes.Members
                    btnPayer.Enabled = True
                Else
                    lblPayer.Text = "Φίλος:"
                    ButtonPurpose = ButtonPurposes.Friends
                    mIndexPurpose = IndexPurposes.Friends
                    btnPayer.Enabled = True
                End If
                pnlPayer.Enabled = True
                cboIncomeSource.Enabled = False
            ElseIf CMT.ShowCustomer = True Then
                ButtonPurpose = ButtonPurposes.Customers
                lblPayer.Text = "Πελάτης:"
                txtFPA.Enabled = True
                txtReceipt.Enabled = True
                cboIncomeSource.Enabled = False
                btnPayer.Enabled = True
            Else
                cboIncomeSource.Enabled = True
            End If
        Else
            cboIncomeSource.Enabled = True
        End If
        ' Right-aligns lblPayer to lblBill after its text changes. With lblBill at Left 10 and
        ' Width 60, a lblPayer 50 wide is placed at Left 20.
        lblPayer.Left = lblBill.Left + lblBill.Width - lblPayer.Width
    End Sub

    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        ' Strips the euro sign so the user edits the bare number; ShowEuro is applied again on
        ' Enter or on leaving the box.
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ShowEuro(txtAmount)
            ' lblPayable mirrors the text ShowEuro left in the box.
            lblPayable.Text = txtAmount.Text
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
        lblPayable.Text = txtAmount.Text
    End Sub

    ''' <summary>
    ''' Opens the new-type dialog for the selected budget code. For a cumulator, the sub-code from
    ''' cboChild is passed as well; btnNewType is enabled there only after
    ''' cboChild_SelectedIndexChanged sees a sub-code with ID above 0. The offsets are scaled by
    ''' DPIFactor, so with a factor of 1.5 the dialog opens 60 pixels below and 300 right of this
    ''' form. CreateNewIncomeType runs only when the dialog reports Saving.
    ''' </summary>
    Private Sub btnNewType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewType.Click
        Dim CMS As cComboItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
        If CMS.IsCumulator Then
            fIncomeReason = New frmIncomeReason(CMS.ShowCustomer, CMS.ID, CType(cboChild.SelectedItem, cComboItem).ID)
        Else
            fIncomeReason = New frmIncomeReason(CMS.ShowCustomer, CMS.ID, 0)
        End If
        fIncomeReason.StartPosition = FormStartPosition.Manual
        fIncomeReason.Top = Me.Top + 40 * DPIFactor
        fIncomeReason.Left = Me.Left + 200 * DPIFactor
        fIncomeReason.ShowDialog()
        If fIncomeReason.Saving Then CreateNewIncomeType(Trim(fIncomeReason.txtTitle.Text), fIncomeReason.chkReqMemberID.Checked, fIncomeReason.chkReqFriendID.Checked, fIncomeReason.chkReqSupplierID.Checked)
        fIncomeReason = Nothing
    End Sub

    ''' <summary>
    ''' Opens the picker for the current ButtonPurpose as an MDI child of fMain. Each picker is kept
    ''' in its own field; if it already exists, it gets this form as Opener again and is activated
    ''' instead of being recreated. Members and friends both use frmMembersIndex, told apart by its
    ''' purpose argument and by the list type of the selected income type.
    ''' </summary>
    Private Sub btnPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPayer.Click
        Dim CM As cComboItem
        If ButtonPurpose = ButtonPurposes.Customers Then
            If fSuppliers Is Nothing Then
                fSuppliers = New frmSuppliers(Me)
                fSuppliers.StartPosition = FormStartPosition.CenterScreen
                fSuppliers.MdiParent = fMain
                fSuppliers.Show()
            Else
                fSuppliers.Opener = Me
                fSuppliers.Activate()
            End If

        ElseIf ButtonPurpose = ButtonPurposes.Members Or ButtonPurpose = ButtonPurposes.Friends Then
            CM = CType(cboIncomeType.SelectedItem, cComboItem)
            If CM.ListType = cComboItem.ListTypes.Members Then
                If fMembersIndex Is Nothing Then
                    fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
                    fMembersIndex.StartPosition = FormStartPosition.CenterScreen
                    fMembersIndex.MdiParent = fMain
                    fMembersIndex.Show()
                Else
                    fMembersIndex.Opener = Me
                    fMembersIndex.Activate()
                End If
            Else
                If fFriendsIndex Is Nothing Then
                    fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Me)
                    fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
                    fFriendsIndex.MdiParent = fMain
                    fFriendsIndex.Show()
                Else
                    fFriendsIndex.Opener = Me
                    fFriendsIndex.Activate()
                End If
            End If
        End If

    End Sub

    Private Sub txtFPA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPA.GotFocus
        ' Same euro-sign handling as txtAmount, without updating lblPayable.
        txtFPA.Text = Trim(txtFPA.Text.Replace("€", ""))
    End Sub

    Private Sub txtFPA_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFPA.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ShowEuro(txtFPA)
        End If
    End Sub

    Private Sub txtFPA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPA.Leave
        ShowEuro(txtFPA)
    End Sub

    ''' <summary>
    ''' ExportFile is set before ExportData runs; cancelling the dialog exports nothing.
    ''' </summary>
    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        SaveFL.FileName = ""
        If SaveFL.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub
    
    ''' <summary>
    ''' Rebuilds cboIncomeType for the picked sub-code the same way the plain-code branch of
    ''' cboBudgetCodes_SelectedIndexChanged does, but without a sort expression. The placeholder
    ''' with ID 0 leaves the type combo and btnNewType disabled.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged
        Dim CMC As cComboItem
        Dim DRS As DataRow
        Dim CMS As cComboItem

        If IsPopulating Then Exit Sub
        cboIncomeType.Items.Clear()
        cboIncomeType.Items.Add(New cComboItem("", 0))
        cboIncomeType.SelectedIndex = 0
        btnNewType.Enabled = False
        cboIncomeType.Enabled = False
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            CMC = CType(cboChild.SelectedItem, cComboItem)
            DRS = Nothing
            CMS = Nothing
            For Each DRS In tblIncomeTypes.Select("idDrawingBudget=" & CMC.ID)
                CMS = New cComboItem(DRS)
                CMS.ShowCustomer = DRS.Item("ReqSupplierID")
                CMS.ShowList = DRS.Item("ReqMemberID") Or DRS.Item("ReqFriendID")
                If DRS.Item("ReqMemberID") Then
                    CMS.ListType = cComboItem.ListTypes.Members
                ElseIf DRS.Item("ReqFriendID") Then
                    CMS.ListType = cComboItem.ListTypes.Friends
                Else
                    CMS.ListType = cComboItem.ListTypes.None
                End If
                cboIncomeType.Items.Add(CMS)
            Next
            cboIncomeType.Enabled = True
            btnNewType.Enabled = True
        End If
    End Sub
    
End Class
