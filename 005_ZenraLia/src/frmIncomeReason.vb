''' <summary>
''' Lets the user add or edit an income-warrant reason (a row of LookupIncomeTypes), linking it to a
''' budget chapter and to at most one required list: members, friends or suppliers/customers. The
''' mode follows from the constructor and mLookupItem: no lookup item means the chapter is preset
''' and locked, a lookup item with no Tag means a new reason, and a Tag holding the row ID means an
''' edit. Each constructor calls LoadBudgetCodes to fill the chapter combo, and the Load handler
''' then sets up the chosen mode. In edit mode, GetIncomeType reads the row and selects its chapter.
''' On save, FieldsValid checks the input; only edit mode writes here, through UpdateIncomeType,
''' while the add modes just set Saving and close. Every database step uses the shared Conn,
''' commands, adapter, dataset and the Exc error text.
''' </summary>
Public Class frmIncomeReason

    ''' <summary>
    ''' Set only by the second constructor; when True, the reason is forced to require the
    ''' supplier/customer list and the three check boxes are locked.
    ''' </summary>
    Private mUsedInSums As Boolean
    ''' <summary>
    ''' Chapter ID to preselect in the first mode; when mIdSubDrawingBudget is above zero, this is
    ''' the cumulator that owns that sub-chapter.
    ''' </summary>
    Private mIdDrawingBudget As Integer

    ''' <summary>
    ''' Becomes True only after a confirmed save (and, in edit mode, a successful update), so
    ''' callers can tell a save from a cancel.
    ''' </summary>
    Private mSave As Boolean

    ''' <summary>
    ''' Nothing for the preset-chapter mode; otherwise the list row being added or edited, whose Tag
    ''' is the database ID when editing.
    ''' </summary>
    Private mLookupItem As cLookupItem

    ''' <summary>
    ''' The "codes" result set: every chapter row, where CumulateTo = 0 marks a top-level chapter
    ''' and any other value is the ID of the owning cumulator.
    ''' </summary>
    Private tblBudgetCodes As DataTable
    ''' <summary>
    ''' The "cums" result set; its rows become cumulator entries in cboBudgetCodes.
    ''' </summary>
    Private tblCumulators As DataTable

    Private IncomeTypeRow As DataRow = Nothing
    ''' <summary>
    ''' Set while LoadBudgetCodes fills the combos, so that cboBudgetCodes_SelectedIndexChanged
    ''' skips the selections made during filling.
    ''' </summary>
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Zero or less means there is no sub-chapter to preselect in cboChild.
    ''' </summary>
    Private mIdSubDrawingBudget As Integer

    '-- νέα αιτιολογία
    Public Sub New(ByVal LookupItem As cLookupItem)

        ' Opening with a lookup item selects new or edit mode, depending on whether its Tag is
        ' set.
        mLookupItem = LookupItem
        mSave = False

        InitializeComponent()

        ' Must run after InitializeComponent, since it fills combos that only exist once the
        ' designer code has run.
        LoadBudgetCodes()

    End Sub

    '-- Καταχώρηση νέας αιτιολογίας εντάλματος είσπραξης για δράση
    Public Sub New(ByVal UsedInSums As Boolean, ByVal IdDrawingBudget As Integer, ByVal IdSubDrawingBudget As Integer)

        ' mLookupItem stays Nothing here, which is what the Load handler and FieldsValid test to
        ' detect this mode.
        mUsedInSums = UsedInSums
        mIdSubDrawingBudget = IdSubDrawingBudget
        mIdDrawingBudget = IdDrawingBudget
        mSave = False

        InitializeComponent()

        LoadBudgetCodes()

    End Sub

    ''' <summary>
    ''' Read by the opener after the form closes; False on cancel or on any failed update.
    ''' </summary>
    Public ReadOnly Property Saving() As Boolean
        Get
            Return mSave
        End Get
    End Property

    Private Sub frmIncomeReason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        '-- Προβάλλεται in "edit" ή in "add mode"
        If mLookupItem Is Nothing Then '--New Reason in ISA

            Me.Text = "Νέα αιτιολογία εντάλματος είσπραξης"
            Me.btnSave.Text = "Καταχώρηση"

            '-- του αρχικού επιλέγεται το κεφαλαίο προϋπολογισμού
            Dim CI As cComboItem = Nothing

            ' The parent chapter has to be selected first: that change fires
            ' cboBudgetCodes_SelectedIndexChanged, which fills cboChild with the cumulator's
            ' sub-chapters, so the second loop has items to search.
            If mIdSubDrawingBudget > 0 Then
                For Each CI In cboBudgetCodes.Items
                    If CI.ID = mIdDrawingBudget Then
                        cboBudgetCodes.SelectedItem = CI
                        cboBudgetCodes.Text = CI.Text
                        Exit For
                    End If
                Next

                For Each CI In Me.cboChild.Items
                    If CI.ID = mIdSubDrawingBudget Then
                        Me.cboChild.SelectedItem = CI
                        Me.cboChild.Text = CI.Text
                        Exit For
                    End If
                Next
            Else
                For Each CI In cboBudgetCodes.Items
                    If CI.ID = mIdDrawingBudget Then
                        cboBudgetCodes.SelectedItem = CI
                        cboBudgetCodes.Text = CI.Text
                        Exit For
                    End If
                Next
            End If


            '-- Αν έρθει από νέο κωδικό εκταμίευσης, τότε απενεργοποιείται το κεφαλαίο προϋπολογισμού
            cboBudgetCodes.Enabled = False
            ' Both combos are locked, so the reason always stays under the chapter passed to the
            ' constructor.
            cboChild.Enabled = False

            ' Checking the supplier box also fires its CheckedChanged handler, which clears the
            ' other two boxes, leaving exactly one requirement set.
            If mUsedInSums Then
                Me.chkReqFriendID.Enabled = False
                Me.chkReqMemberID.Enabled = False
                Me.chkReqSupplierID.Enabled = False
                Me.chkReqSupplierID.Checked = True
                Me.lblInfo.Text = "Η νέα αιτιολογία που θα δημιουργηθεί θα απαιτεί κατάλογο πελατών. Πληκτρολογήστε την αιτιολογία και πατήστε Καταχώρηση."
            Else
                Me.lblInfo.Text = "Εάν η νέα αιτιολογία απαιτεί κατάλογο μελών, κατάλογο φίλων ή κατάλογο πελατών, τσεκάρετε το αντίσοιχο κουτάκι. Πληκτρολογήστε την αιτιολογία και πατήστε Καταχώρηση."
                Me.chkReqFriendID.Enabled = True
                Me.chkReqMemberID.Enabled = True
                Me.chkReqSupplierID.Enabled = True
            End If

        ElseIf mLookupItem.Tag Is Nothing Then '--New Reason

            Me.Text = "Νέα αιτιολογία εντάλματος είσπραξης"
            Me.lblInfo.Text = "Εάν η νέα αιτιολογία απαιτεί κατάλογο μελών, κατάλογο φίλων ή κατάλογο πελατών, τσεκάρετε το αντίσοιχο κουτάκι. Πληκτρολογήστε την αιτιολογία και πατήστε Καταχώρηση."
            Me.chkReqFriendID.Enabled = True
            Me.chkReqMemberID.Enabled = True
            Me.chkReqSupplierID.Enabled = True

        Else '-- Edit Reason

            Me.Text = "Επεξεργασία αιτιολογίας εντάλματος είσπραξης"
            Me.lblInfo.Text = "Εάν η αιτιολογία απαιτεί κατάλογο μελών, κατάλογο φίλων ή κατάλογο πελατών, τσεκάρετε το αντίσοιχο κουτάκι. Πληκτρολογήστε την αιτιολογία και πατήστε Καταχώρηση."

            ' Fills the title, the check boxes and the combo selections from the stored row, and
            ' relabels the save button.
            GetIncomeType()

            ' The chapter can be changed in edit mode only when fIncome is Nothing; otherwise both
            ' combos are locked.
            cboBudgetCodes.Enabled = fIncome Is Nothing
            cboChild.Enabled = fIncome Is Nothing

        End If

    End Sub

    Private Sub LoadBudgetCodes()

        ' Its Value is replaced with the current budget's ID before the call.
        Dim Prm As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        Dim MyRow As DataRow = Nothing
        Dim CI As cComboItem = Nothing
        Dim MultiRows() As DataRow = Nothing

        ' Exc is the shared error text; it is cleared here so that a later length check reflects
        ' only this call.
        Exc = ""

        Try

            IsPopulating = True
            ' Empties the shared dataset first; otherwise Fill would add tables to those left over
            ' from an earlier query.
            ClearDataset()

            cboBudgetCodes.Items.Clear()
            cboChild.Items.Clear()
            ' cboChild is enabled only once a cumulator is picked in cboBudgetCodes.
            cboChild.Enabled = False

            ' Placeholder with ID 0; FieldsValid treats ID 0 as no chapter chosen.
            cboBudgetCodes.Items.Add(New cComboItem("", 0))

            Prm.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(Prm)
            cmdSP.CommandText = "usp_GetIncomeLookupsNew"

            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen)

            ' The procedure returns two result sets, which are renamed by position: the first
            ' holds the chapters, the second the cumulators.
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "cums"

            tblBudgetCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")


            ' Only top-level chapters go here, sorted by title; a row with BudgetCode "A1" and
            ' Title "Rent" shows as "A1: Rent". Sub-chapters appear later, in cboChild.
            For Each MyRow In tblBudgetCodes.Select("CumulateTo=0", "Title ASC")

                CI = New cComboItem
                CI.ID = MyRow("idDrawingBudget")
                CI.Amount = 0
                ' ShowCustomer is taken from the row's UsedInSums flag and is set only on plain
                ' chapters.
                CI.ShowCustomer = MyRow("UsedInSums")
                CI.Text = MyRow("BudgetCode") & ": " & MyRow("Title")
                CI.IsCumulator = False

                cboBudgetCodes.Items.Add(CI)

            Next

            ' Cumulators are added after all plain chapters, in result-set order, and are flagged
            ' with IsCumulator so that the combo handler and the save code know a sub-chapter is
            ' needed.
            For Each MyRow In tblCumulators.Rows
                CI = New cComboItem
                CI.ID = MyRow("idDrawingBudget")
                CI.Text = MyRow("BudgetCode") & ": " & MyRow("Title")
                CI.Amount = 0
                CI.IsCumulator = True

                cboBudgetCodes.Items.Add(CI)
            Next


            ' IsPopulating is still True at this point, so the change handler does not react to
            ' this reset.
            cboBudgetCodes.SelectedIndex = 0
            IsPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' The shared command keeps its parameters between calls, so they are cleared whether
            ' or not the fill succeeded.
            cmdSP.Parameters.Clear()
        End Try

        ' Any failure is logged, shown and ends the method, leaving whatever items had been added.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Linear search by ID; when nothing matches, the combo's current selection is left unchanged.
    ''' </summary>
    Private Sub SelectComboItem(CBO As ComboBox, ID As Integer)

        Dim CI As cComboItem
        For Each CI In CBO.Items
            If CI.ID = ID Then
                CBO.SelectedItem = CI
                CBO.Text = CI.Text
                Exit For
            End If
        Next

    End Sub


    Private Sub GetIncomeType()

        Exc = ""
        Try

            ClearDataset()
            Me.btnSave.Text = "Ενημέρωση"

            ' Reads the single row whose ID is the lookup item's Tag.
            cmdTXT.CommandText = "SELECT idDrawingBudget,Title,ReqmemberID,ReqFriendID,ReqSupplierID FROM LookupIncomeTypes WHERE ID=" & CInt(mLookupItem.Tag)

            adGen.SelectCommand = cmdTXT

            Conn.Open()

            adGen.Fill(dsGen, "incometype")

            ' The row is expected to exist; if it does not, Rows(0) throws, and the error is
            ' logged and shown below.
            IncomeTypeRow = dsGen.Tables("incometype").Rows(0)

            txtTitle.Text = IncomeTypeRow.Item("Title")
            chkReqMemberID.Checked = IncomeTypeRow.Item("ReqmemberID")
            chkReqFriendID.Checked = IncomeTypeRow.Item("ReqFriendID")
            chkReqSupplierID.Checked = IncomeTypeRow.Item("ReqSupplierID")

            ' If the stored chapter is missing from tblBudgetCodes, neither combo is changed and
            ' the blank entry stays selected.
            If tblBudgetCodes.Select("idDrawingBudget=" & IncomeTypeRow("idDrawingBudget")).Length > 0 Then
                ' For a top-level chapter (CumulateTo = 0), only cboBudgetCodes is set.
                If tblBudgetCodes.Select("idDrawingBudget=" & IncomeTypeRow("idDrawingBudget"))(0)("CumulateTo") = 0 Then
                    SelectComboItem(cboBudgetCodes, IncomeTypeRow("idDrawingBudget"))
                Else
                    ' For a sub-chapter, the cumulator is selected first so the change handler
                    ' fills cboChild. Example: stored chapter 12 with CumulateTo 5 selects item 5
                    ' in cboBudgetCodes and then item 12 in cboChild.
                    SelectComboItem(cboBudgetCodes, tblBudgetCodes.Select("idDrawingBudget=" & IncomeTypeRow("idDrawingBudget"))(0)("CumulateTo"))
                    SelectComboItem(cboChild, IncomeTypeRow("idDrawingBudget"))
                End If
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub


    Private Sub UpdateIncomeType()

        Exc = ""

        Try

            ' Under a cumulator, the stored chapter is the chosen sub-chapter's ID; otherwise it
            ' is the top-level chapter's ID. The two branches differ only in this value.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                cmdTXT.CommandText = "UPDATE LookupIncomeTypes SET Title=@Title," & _
                                                                "ReqmemberID=" & ToByte(chkReqMemberID.Checked) & "," & _
                                                                "ReqFriendID=" & ToByte(chkReqFriendID.Checked) & "," & _
                                                                "idDrawingBudget=" & CType(cboChild.SelectedItem, cComboItem).ID & "," & _
                                                                "ReqSupplierID=" & ToByte(chkReqSupplierID.Checked) & _
                                                                " WHERE ID=" & CInt(mLookupItem.Tag)

            Else
                cmdTXT.CommandText = "UPDATE LookupIncomeTypes SET Title=@Title," & _
                                                               "ReqmemberID=" & ToByte(chkReqMemberID.Checked) & "," & _
                                                               "ReqFriendID=" & ToByte(chkReqFriendID.Checked) & "," & _
                                                               "idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID & "," & _
                                                               "ReqSupplierID=" & ToByte(chkReqSupplierID.Checked) & _
                                                               " WHERE ID=" & CInt(mLookupItem.Tag)
            End If
            ' Only the title is passed as a parameter; the flags and IDs are written into the SQL
            ' text.
            cmdTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Title", Trim(txtTitle.Text)))

            Conn.Open()
            cmdTXT.ExecuteNonQuery()

            ' After the update succeeds, the caller's list row is refreshed in place with the
            ' trimmed title.
            mLookupItem.Text = Trim(txtTitle.Text)

            ' The label follows the order member, friend, supplier; the check-box handlers keep at
            ' most one box checked, and "-- --" means none is required.
            If chkReqMemberID.Checked Then
                mLookupItem.SubItems(1).Text = "Μητρώο Μελών"
            ElseIf chkReqFriendID.Checked Then
                mLookupItem.SubItems(1).Text = "Κατάλογο Φίλων"
            ElseIf chkReqSupplierID.Checked Then
                mLookupItem.SubItems(1).Text = "Κατάλογο Προμηθευτών - Πελατών"
            Else
                mLookupItem.SubItems(1).Text = "-- --"
            End If

            ' Passes the same ID, title and flags on to fIncome, when it is set.
            If Not fIncome Is Nothing Then
                fIncome.UpdateIncomeType(mLookupItem.Tag, mLookupItem.Text, chkReqMemberID.Checked, chkReqFriendID.Checked, chkReqSupplierID.Checked)
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub

    Private Sub chkReqFriendID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReqFriendID.CheckedChanged
        If chkReqFriendID.Checked Then
            Me.chkReqMemberID.Checked = False
            Me.chkReqSupplierID.Checked = False

        End If
    End Sub

    Private Sub chkReqMemberID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReqMemberID.CheckedChanged
        If chkReqMemberID.Checked Then
            chkReqFriendID.Checked = False
            Me.chkReqSupplierID.Checked = False
        End If
    End Sub

    Private Sub chkReqSupplierID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReqSupplierID.CheckedChanged
        If chkReqSupplierID.Checked Then
            chkReqMemberID.Checked = False
            chkReqFriendID.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Collects every failure reason and shows them in one message. The duplicate check differs by
    ''' mode: the first mode matches on title only through fIncome, a new reason matches on title
    ''' plus the selected chapter ID, and an edit matches on title plus the selected
    ''' chapter, excluding its own ID.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim MsgReason As String
        Dim MyReturn As Boolean

        Dim Found As Boolean = False

        Dim Count As Integer


        MyReturn = True
        MsgReason = ""
        Count = 0
        Exc = ""

        '---------------------------------------------------------------------------------------------
        ' Αν δεν έχει επιλεχθεί κεφάλαιο προϋπολογισμού να συγκρατεί το σύστημα
        '---------------------------------------------------------------------------------------------
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
            MyReturn = False
            MsgReason &= "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbCrLf
        ElseIf CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
            ' ID 0 is the placeholder entry that cboBudgetCodes_SelectedIndexChanged puts first in
            ' cboChild.
            If CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
                MyReturn = False
                MsgReason &= "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
            End If
        End If


        ' Whitespace-only titles count as empty, because every check and write uses the trimmed
        ' text.
        If Trim(txtTitle.Text).Length = 0 Then
            MyReturn = False
            MsgReason &= "Η Αιτιολογία είναι κενή." & vbCrLf
        Else
            If mLookupItem Is Nothing Then
                ' NEW

                Found = fIncome.IncomeTypeExists(Trim(txtTitle.Text))
                ' In the preset-chapter mode, duplicates are judged only by
                ' fIncome.IncomeTypeExists on the trimmed title; no query runs here.
                If Found Then
                    MyReturn = False
                    MsgReason &= "Η Αιτιολογία έχει ήδη καταχωρηθεί." & vbCrLf
                End If
            Else
                '-- Αν είναι νέο

                If mLookupItem.Tag Is Nothing Then

                    If Trim(txtTitle.Text).Length > 0 Then

                        Try
                            ' Under a cumulator this uses the chosen sub-chapter's ID, not the
                            ' cumulator's.
                            cmdTXT.CommandText = "SELECT COUNT(ID) FROM LookupIncomeTypes WHERE Title=@Title AND idDrawingBudget=" & If(CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator, CType(cboChild.SelectedItem, cComboItem).ID, CType(cboBudgetCodes.SelectedItem, cComboItem).ID)
                            cmdTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Title", Trim(txtTitle.Text)))
                            Conn.Open()

                            ' COUNT(ID) is converted to Integer; any value above 0 means another
                            ' reason already has this title under the same chapter.
                            Count = cmdTXT.ExecuteScalar

                        Catch ex As Exception
                            Exc = ex.Message
                        Finally
                            Conn.Close()
                            cmdTXT.Parameters.Clear()
                        End Try

                        ' A query failure is reported here on its own box and does not set
                        ' MyReturn to False; btnSave_Click stops instead because Exc is no longer
                        ' empty.
                        If Exc.Length = 0 Then
                            If Count > 0 Then
                                MyReturn = False
                                MsgReason &= "Η Αιτιολογία έχει ήδη καταχωρηθεί." & vbCrLf
                            End If
                        Else
                            LogError(New StackTrace, Me.Name, Exc, "")
                            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
                        End If

                    End If
                Else

                    '-- Αν είναι επεξεργασία
                    If Trim(txtTitle.Text).Length > 0 Then

                        Try
                            ' This compares against the chapter now selected in the combos.
                            cmdTXT.CommandText = "SELECT COUNT(ID) FROM LookupIncomeTypes WHERE Title=@Title AND " &
                                                 "idDrawingBudget=" & If(CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator, CType(cboChild.SelectedItem, cComboItem).ID, CType(cboBudgetCodes.SelectedItem, cComboItem).ID) & " AND ID<>" & CInt(mLookupItem.Tag)
                            cmdTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Title", Trim(txtTitle.Text)))
                            Conn.Open()

                            Count = cmdTXT.ExecuteScalar

                        Catch ex As Exception
                            Exc = ex.Message
                        Finally
                            Conn.Close()
                            cmdTXT.Parameters.Clear()
                        End Try

                        If Exc.Length = 0 Then
                            If Count > 0 Then
                                MyReturn = False
                                MsgReason &= "Η Αιτιολογία έχει ήδη καταχωρηθεί." & vbCrLf
                            End If
                        Else
                            LogError(New StackTrace, Me.Name, Exc, "")
                            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
                        End If
                    End If


                End If
            End If

        End If

        ' The summary box is skipped when a query error has already shown its own message.
        If (Not MyReturn) AndAlso Exc.Length = 0 Then
            MsgBox("Η καταχώρηση ακυρώθηκε επειδή" & vbCrLf & MsgReason, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return MyReturn

    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' FieldsValid has already shown its own messages, so a failure just ends the click.
        If Not FieldsValid() Then Exit Sub

        ' Covers the case where FieldsValid returns True but one of its duplicate-check queries
        ' failed and left text in Exc.
        If Exc.Length = 0 Then

            ' Neither add mode writes anything here; Saving reports the confirmed choice to
            ' whoever opened the form.
            If mLookupItem Is Nothing Then
                If MsgBox("Θέλετε να καταχωρηθεί η νέα αιτιολογία;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    mSave = True
                    Me.Close()
                End If
            Else

                If mLookupItem.Tag Is Nothing Then
                    '-- NEW
                    If MsgBox("Θέλετε να καταχωρηθεί η νέα αιτιολογία;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                        mSave = True
                        Me.Close()
                    End If
                Else
                    '-- UPDATE LookupIncomeTypes
                    If MsgBox("Θέλετε να ενημερωθεί η επιλεγμένη αιτιολογία;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then

                        ' Only edit mode writes to the database on this form; the form closes only
                        ' if UpdateIncomeType left Exc empty.
                        UpdateIncomeType()

                        If Exc.Length = 0 Then
                            mSave = True
                            Me.Close()
                        End If

                    End If
                End If
            End If
        End If


    End Sub

    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged

        ' Ignores changes made by LoadBudgetCodes while it is filling the combo.
        If IsPopulating Then Exit Sub

        ' Any previous sub-chapter list is dropped, so cboChild never shows another chapter's
        ' children.
        Me.cboChild.Items.Clear()


        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then

            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then

                Dim MyRow As DataRow = Nothing
                Dim CI As cComboItem = Nothing
                Dim MyOwner As cComboItem

                ' The selected item is the cumulator whose ID links its sub-chapters through their
                ' CumulateTo value.
                MyOwner = cboBudgetCodes.SelectedItem

                ' The ID 0 prompt makes FieldsValid reject the save until a real sub-chapter is
                ' chosen.
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))

                ' Sub-chapters come from the same "codes" table that LoadBudgetCodes kept out of
                ' the main combo, sorted by title.
                For Each MyRow In tblBudgetCodes.Select("CumulateTo=" & MyOwner.ID, "Title ASC")

                    CI = New cComboItem
                    CI.ID = MyRow("idDrawingBudget")
                    CI.Amount = 0

                    CI.Text = MyRow("BudgetCode") & ": " & MyRow("Title")
                    CI.Title = MyRow("BudgetCode") & ": " & MyRow("Title")

                    CI.IsCumulator = False

                    Me.cboChild.Items.Add(CI)
                Next

                Me.cboChild.SelectedIndex = 0
                Me.cboChild.Enabled = True

            End If

        Else
            ' Choosing the blank entry (ID 0) disables cboChild; a plain chapter leaves it empty.
            Me.cboChild.Enabled = False
        End If

    End Sub

    Private Sub cboChild_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged

    End Sub
End Class
