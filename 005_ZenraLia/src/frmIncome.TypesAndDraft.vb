' Manages the income form's income types and its saved drafts of income entries. New income types
' are created through a stored procedure, and existing ones are edited in the cached
' tblIncomeTypes table. Either way, cboIncomeType is rebuilt with only the types of the effective
' budget code, which is the child in cboChild for a cumulating parent and the code in
' cboBudgetCodes otherwise. A draft row from IncomesTemp can be loaded back into the controls, and
' the whole in-memory IncomesTemp table can be written back to the database. The methods share
' Conn, cmdTXT, cmdSP, adGen and dsGen. Each reports failure through the shared Exc string: it
' clears Exc, catches into it, then logs the error and shows a message box.
Imports VistaDB
Imports VistaDB.Provider

Partial Public Class frmIncome
    Inherits System.Windows.Forms.Form

#Region "Methods"
    ''' <summary>
    ''' Changes only the cached row in tblIncomeTypes and the combo built from it; nothing here
    ''' writes to the database. If ItemID is not among the combo's items, the call does nothing.
    ''' </summary>
    Public Sub UpdateIncomeType(ByVal ItemID As Integer, ByVal ItemText As String, ByVal ReqMemberID As Boolean, ByVal ReqFriendID As Boolean, ByVal ReqSupplierID As Boolean)
        Dim CurCI As cComboItem = Nothing
        Dim rows() As DataRow = Nothing
        Dim dr As DataRow = Nothing
        Dim SelIndex As Integer = 0
        Exc = ""

        Try
            ' Finds the combo item for ItemID. CurCI is reused below as the variable for each
            ' rebuilt item, so after the search it only signals that a match was found.
            For Each Item As cComboItem In cboIncomeType.Items
                If Item.ID = ItemID Then
                    CurCI = Item
                    Exit For
                End If
            Next
            If CurCI IsNot Nothing Then
                ' The index is taken before the list is cleared, so the rebuilt list gets back the
                ' selection at the same position rather than the same item object.
                SelIndex = cboIncomeType.SelectedIndex
                rows = tblIncomeTypes.Select("ID=" & ItemID)
                If rows.Length > 0 Then
                    rows(0)("Title") = ItemText
                    rows(0)("ReqmemberID") = ToByte(ReqMemberID)
                    rows(0)("ReqFriendID") = ToByte(ReqFriendID)
                    rows(0)("ReqSupplierID") = ToByte(ReqSupplierID)
                    ' The rebuild runs only when a real budget code is selected. While the blank
                    ' entry (ID 0) is selected, the combo keeps its old items and only the cached
                    ' row changes.
                    If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
                        cboIncomeType.Items.Clear()
                        ' The blank item with ID 0 always sits at index 0 and acts as "no income
                        ' type"; index 0 is selected when nothing else fits.
                        cboIncomeType.Items.Add(New cComboItem("", 0))

                        ' The list is rebuilt from tblIncomeTypes filtered by the effective budget
                        ' code, and the edited row was changed in place just above, so
                        ' the new title and flags show without reloading from the database.
                        For Each dr In tblIncomeTypes.Select("idDrawingBudget=" & EffectiveBudgetCodeID())
                            CurCI = New cComboItem(dr)
                            ' ShowList is set when the type needs a member or a friend, and
                            ' ShowCustomer when it needs a supplier. Members win over Friends:
                            ' ReqMemberID=1 with ReqFriendID=1 gives ListType Members.
                            CurCI.ShowList = dr("ReqMemberID") Or dr("ReqFriendID")
                            CurCI.ShowCustomer = dr("ReqSupplierID")

                            If dr("ReqMemberID") Then
                                CurCI.ListType = cComboItem.ListTypes.Members
                            ElseIf dr("ReqFriendID") Then
                                CurCI.ListType = cComboItem.ListTypes.Friends
                            Else
                                CurCI.ListType = cComboItem.ListTypes.None
                            End If

                            cboIncomeType.Items.Add(CurCI)
                        Next

                        cboIncomeType.SelectedIndex = SelIndex
                    End If
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        ' Errors caught above are reported here, outside the Try, so the log entry and the message
        ' box happen once per call.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Returns the payer area to its disabled starting state with the default customer label. The
    ''' FPA and receipt boxes are emptied and locked, since only supplier-type incomes enable them.
    ''' </summary>
    Private Sub ResetPayerPanel()
        pnlPayer.Enabled = False
        lblPayer.Text = "Πελάτης:"
        txtFPA.Text = ""
        txtReceipt.Text = ""
        btnPayer.Enabled = False
        txtFPA.Enabled = False
        txtReceipt.Enabled = False
        'Set Payer label left boundary for centering
        lblPayer.Left = lblBill.Left + lblBill.Width - lblPayer.Width
        ' Clears the payer kind so the payer button keeps no member, friend or customer purpose
        ' from the previous income type.
        ButtonPurpose = ButtonPurposes.None
    End Sub

    ''' <summary>
    ''' Loads the draft row whose idIncome matches the selected grid row SelRow into the form. If
    ''' IncomesTemp has no such row, the (0) index throws, and the error is logged and shown.
    ''' </summary>
    Private Sub ShowTempData()
        Dim r As DataRow = Nothing
        Dim dr As DataRow = Nothing
        Exc = ""

        Try
            ' The form goes into the new-entry state with the title "new entry", and the add
            ' button becomes "Update draft".
            mFormState = FormStates.CreateNew
            Text = "Ένταλμα είσπραξης (νέα καταχώρηση)"
            btnAddToTemp.Text = "Ενημέρωση προχείρου"

            Member = Nothing
            Customer = Nothing
            ' Member and Customer are cleared first because the income-source step below checks
            ' both to decide whether to restore free text.
            ClearDataset()

            'Retrive temp record information into from from temp table
            r = IncomesTemp.Select("idIncome=" & SelRow.Cells("idIncome").Value)(0)

            'Load budget information
            If tblBudgetCodes.Select("idDrawingBudget=" & r("idDrawingBudget"))(0)("CumulateTo") = 0 Then
                ' CumulateTo of 0 means the draft's code is a top-level code and is selected
                ' directly. Otherwise the parent is selected and the draft's code goes into
                ' cboChild: draft code 12 with CumulateTo 3 selects 3 in cboBudgetCodes and 12 in
                ' cboChild.
                SelectComboItem(cboBudgetCodes, r("idDrawingBudget"))
                cboChild.Enabled = False
            Else
                SelectComboItem(cboBudgetCodes, tblBudgetCodes.Select("idDrawingBudget=" & r("idDrawingBudget"))(0)("CumulateTo"))
                SelectComboItem(cboChild, r("idDrawingBudget"))
                cboChild.Enabled = True
            End If

            SelectComboItem(cboIncomeType, r("idIncomeType"))
            txtComments.Text = r("Comments")

            DateIncome.Enabled = True
            txtAmount.Enabled = True
            txtComments.Enabled = True
            cboBudgetCodes.Enabled = True

            'Reset canceled label
            lblCancelled.BackColor = Color.Gainsboro
            lblCancelled.Text = ""
            ' A Tag of False marks the loaded record as not cancelled.
            lblCancelled.Tag = False
            fMain.btnSave.Enabled = True

            ' One open of the shared connection serves whichever lookup runs below. The Finally
            ' block closes it even when a lookup throws.
            Conn.Open()
            adGen.SelectCommand = cmdTXT

            ' Payer precedence: member, then friend, then supplier. Only the first positive ID is
            ' loaded.
            If r("idMember") > 0 Then
                'Member
                cmdTXT.CommandText = "SELECT * FROM tblMembers WHERE idmember=" & r("idMember")
                adGen.Fill(dsGen, "member")
                dr = dsGen.Tables("member").Rows(0)
                Member = New cMember(dr, cMember.Purposes.MemberList)

                lblCustomer.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
                mIndexPurpose = IndexPurposes.Members
            ElseIf r("idFriend") > 0 Then
                'Friend
                cmdTXT.CommandText = "SELECT * FROM tblFriends WHERE idmember=" & r("idFriend")
                ' The friend row is filled into the same "member" table and wrapped in cMember, so
                ' the label below uses the same layout as for members.
                adGen.Fill(dsGen, "member")
                dr = dsGen.Tables("member").Rows(0)
                Member = New cMember(dr, cMember.Purposes.MemberList)

                lblCustomer.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
                mIndexPurpose = IndexPurposes.Friends
            ElseIf r("idSupplier") > 0 Then
                'Supplier
                cmdTXT.CommandText = "SELECT SC.Title AS Category,LS.Title,AFM,DOY FROM LookupSupplierCategories AS SC JOIN LookupSuppliers AS LS ON SC.ID=LS.idCategory WHERE idSupplier=" & r("idSupplier")
                adGen.Fill(dsGen, "supplier")
                ' The supplier's category comes first, then its title, AFM and DOY. The
                ' ListViewItem stores the category as its text, the supplier ID in Tag, and Title,
                ' AFM and DOY as subitems 1 to 3, which the label reads.
                dr = dsGen.Tables("supplier").Rows(0)
                Customer = New ListViewItem(dr("Category").ToString)
                Customer.Tag = r("idSupplier")
                Customer.SubItems.Add(dr("Title"))
                Customer.SubItems.Add(dr("AFM"))
                Customer.SubItems.Add(dr("DOY"))

                lblCustomer.Text = Customer.Text & ": " & Customer.SubItems(1).Text _
                    & ", Α.Φ.Μ.: " & Customer.SubItems(2).Text & ", Δ.Ο.Υ.: " & Customer.SubItems(3).Text

                ' A receipt number is restored only for supplier payers, matching the fields
                ' enabled only for supplier-type incomes.
                txtReceipt.Text = r("Receipt")

                mIndexPurpose = IndexPurposes.None
            Else
                'Reset label
                lblPayer.Text = ""
            End If

            ' A stored source ID selects the combo entry. Otherwise the free-text source comes
            ' back only when there is no member or supplier: idIncomeSource 0 with no payer and
            ' IncomeSource "Donation" puts "Donation" in the combo text.
            If r("idIncomeSource") > 0 Then
                SelectComboItem(cboIncomeSource, r("idIncomeSource"))
            ElseIf Member Is Nothing And Customer Is Nothing Then
                cboIncomeSource.Text = r("IncomeSource")
            End If

            ' The label shows the amount formatted as currency for the current culture. The text
            ' boxes get the raw values, which are then passed to ShowEuro.
            lblPayable.Text = CDec(r("Amount")).ToString("C")
            txtAmount.Text = r("Amount")
            txtFPA.Text = r("FPA")
            DateIncome.Value = r("DateIncome")

            ShowEuro(txtAmount)
            ShowEuro(txtFPA)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the stored draft with the in-memory IncomesTemp table. All stored rows are deleted,
    ''' then each in-memory row is inserted through usp_CreateIncomeTemp, one call per row.
    ''' </summary>
    Private Sub SaveIncomesTemp(Optional ByVal SupressDialog As Boolean = False)
        ' Each parameter object is created once and reused for every row; only its Value changes
        ' in the loop.
        Dim pidDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim pidIncomeType As New VistaDBParameter("@idIncomeType", VistaDBType.Int, 4, 1)
        Dim pIdMember As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        Dim pIdFriend As New VistaDBParameter("@idFriend", VistaDBType.Int, 4, 1)
        Dim pSupplierID As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        Dim pIdIncomeSource As New VistaDBParameter("@idIncomeSource", VistaDBType.Int, 4, 1)
        Dim pAmount As New VistaDBParameter("@Amount", VistaDBType.Money)
        Dim pFPA As New VistaDBParameter("@FPA", VistaDBType.Money)
        Dim pDateIncome As New VistaDBParameter("@DateIncome", VistaDBType.SmallDateTime)
        Dim pIncomeSource As New VistaDBParameter("@IncomeSource", VistaDBType.NVarChar, 100, 1)
        Dim pReceipt As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 100, 1)
        Dim pComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)

        Dim dr As DataRow = Nothing
        Dim dbConn As VistaDBConnection = Nothing
        Dim cmd As VistaDBCommand = Nothing
        Dim cmdDelete As VistaDBCommand = Nothing
        Dim adt As VistaDBDataAdapter = Nothing
        Dim ds As DataSet = Nothing

        Exc = ""

        Try
            ' The method uses its own connection built from Conn's connection string, so the
            ' shared Conn and its commands are not touched.
            dbConn = New VistaDBConnection
            cmd = New VistaDBCommand
            cmdDelete = New VistaDBCommand
            adt = New VistaDBDataAdapter
            ds = New DataSet

            dbConn.ConnectionString = Conn.ConnectionString

            cmd.CommandType = CommandType.StoredProcedure
            cmdDelete.CommandType = CommandType.Text

            cmd.Connection = dbConn
            cmdDelete.Connection = dbConn

            cmd.CommandText = "usp_CreateIncomeTemp"
            cmd.Parameters.AddRange( _
                New VistaDBParameter() {pidDrawingBudget, pidIncomeType, pIdMember, pIdFriend, pSupplierID, _
                                        pIdIncomeSource, pAmount, pFPA, pDateIncome, pIncomeSource, pReceipt, pComments})

            dbConn.Open()

            ' The delete runs before the inserts so the stored table ends up as an exact copy of
            ' the in-memory one. An empty IncomesTemp leaves the stored table empty.
            cmdDelete.CommandText = "DELETE FROM IncomesTemp"
            cmdDelete.ExecuteNonQuery()

            For Each dr In IncomesTemp.Rows
                pidDrawingBudget.Value = dr("idDrawingBudget")
                pidIncomeType.Value = dr("idIncomeType")
                pIdMember.Value = dr("idMember")
                pIdFriend.Value = dr("idFriend")
                pSupplierID.Value = dr("idSupplier")
                pIdIncomeSource.Value = dr("idIncomeSource")
                pAmount.Value = dr("Amount")
                pFPA.Value = dr("FPA")
                pDateIncome.Value = dr("DateIncome")
                pIncomeSource.Value = dr("IncomeSource")
                pReceipt.Value = dr("Receipt")
                pComments.Value = dr("Comments")

                cmd.ExecuteNonQuery()
            Next

            ' The summary is refreshed only after every row has been written.
            ShowTempSumary()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            dbConn.Close()
            cmd.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf SupressDialog = False Then
            MsgBox("Το πρόχειρο αποθηκεύτηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Creates an income type under the effective budget code through usp_CreateLookupItem, then
    ''' reloads every type into tblIncomeTypes. It rebuilds cboIncomeType, selects the new type and
    ''' sets up the payer panel for it.
    ''' </summary>
    Private Sub CreateNewIncomeType(ByVal TypeTitle As String, ByVal ReqMemberID As Boolean, ByVal ReqFriendID As Boolean, ByVal ReqSupplierID As Boolean)
        Dim pLookupUse As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim pTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim pidDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim pReqMemberID As New VistaDBParameter("@ReqMemberID", VistaDBType.Bit, 1, 1)
        Dim pReqFriendID As New VistaDBParameter("@ReqFriendID", VistaDBType.Bit, 1, 1)
        Dim pReqSupplierID As New VistaDBParameter("@ReqSupplierID", VistaDBType.Bit, 1, 1)

        Dim NewID As Integer = 0
        Dim dr As DataRow = Nothing
        Dim cmbItem As cComboItem = Nothing
        Dim SelItem As cComboItem = Nothing

        Exc = ""

        Try
            ' The payer panel is reset first so fields enabled for the previous type do not stay
            ' enabled.
            ResetPayerPanel()

            pLookupUse.Value = LookupUses.IncomeTypes
            pTitle.Value = TypeTitle

            ' This picks the same budget code that EffectiveBudgetCodeID returns: the child for a
            ' cumulating parent, otherwise the selected code.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                pidDrawingBudget.Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                pidDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If

            pReqMemberID.Value = ToByte(ReqMemberID)
            pReqFriendID.Value = ToByte(ReqFriendID)
            pReqSupplierID.Value = ToByte(ReqSupplierID)

            cmdSP.CommandText = "usp_CreateLookupItem"

            cmdSP.Parameters.Add(pLookupUse)
            cmdSP.Parameters.Add(pTitle)
            cmdSP.Parameters.Add(pidDrawingBudget)
            cmdSP.Parameters.Add(pReqMemberID)
            cmdSP.Parameters.Add(pReqFriendID)
            cmdSP.Parameters.Add(pReqSupplierID)

            ClearDataset()
            Conn.Open()
            ' The scalar result is taken as the new type's ID and is used below to find its entry
            ' among the rebuilt items.
            NewID = cmdSP.ExecuteScalar

            'Refresh the income types in the dataset
            cboIncomeType.Items.Clear()
            cboIncomeType.Items.Add(New cComboItem("", 0))

            ' The whole lookup table is loaded, ordered by title, and replaces tblIncomeTypes. The
            ' filtering by budget code happens in memory below.
            cmdTXT.CommandText = "SELECT ID,Title,idDrawingBudget,ReqMemberID,ReqFriendID,ReqSupplierID FROM LookupIncomeTypes ORDER BY Title"
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "incometypes")
            tblIncomeTypes = dsGen.Tables("incometypes")

            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                For Each dr In tblIncomeTypes.Select("idDrawingBudget=" & CType(cboChild.SelectedItem, cComboItem).ID)
                    cmbItem = New cComboItem(dr)
                    cmbItem.ShowList = dr("ReqMemberID") Or dr("ReqFriendID")
                    cmbItem.ShowCustomer = dr("ReqSupplierID")

                    If dr("ReqMemberID") Then
                        cmbItem.ListType = cComboItem.ListTypes.Members
                    ElseIf dr("ReqFriendID") Then
                        cmbItem.ListType = cComboItem.ListTypes.Friends
                    Else
                        cmbItem.ListType = cComboItem.ListTypes.None
                    End If

                    ' SelItem stays Nothing if no rebuilt item has the new ID; the blank entry is
                    ' then selected.
                    If cmbItem.ID = NewID Then
                        SelItem = cmbItem
                    End If

                    cboIncomeType.Items.Add(cmbItem)
                Next
            Else
                For Each dr In tblIncomeTypes.Select("idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID)
                    cmbItem = New cComboItem(dr)
                    cmbItem.ShowList = dr("ReqMemberID") Or dr("ReqFriendID")
                    cmbItem.ShowCustomer = dr("ReqSupplierID")

                    If dr("ReqMemberID") Then
                        cmbItem.ListType = cComboItem.ListTypes.Members
                    ElseIf dr("ReqFriendID") Then
                        cmbItem.ListType = cComboItem.ListTypes.Friends
                    Else
                        cmbItem.ListType = cComboItem.ListTypes.None
                    End If

                    If cmbItem.ID = NewID Then
                        SelItem = cmbItem
                    End If

                    cboIncomeType.Items.Add(cmbItem)
                Next
            End If

            'Select new item
            If SelItem IsNot Nothing Then
                cboIncomeType.SelectedItem = SelItem

                'Set List Provider
                If SelItem.ShowList Then
                    If SelItem.ListType = cComboItem.ListTypes.Members Then
                        lblPayer.Text = "Μέλος:"
                        ButtonPurpose = ButtonPurposes.Members
                    Else
                        ButtonPurpose = ButtonPurposes.Friends
                        lblPayer.Text = "Φίλος:"
                    End If

                    pnlPayer.Enabled = True
                    cboIncomeSource.Enabled = False
                ElseIf SelItem.ShowCustomer Then
                    ButtonPurpose = ButtonPurposes.Customers
                    pnlPayer.Enabled = True
                    cboIncomeSource.Enabled = False
                    txtFPA.Enabled = True
                    txtReceipt.Enabled = True
                Else
                    cboIncomeSource.Enabled = True
                End If
            Else
                cboIncomeType.SelectedIndex = 0
            End If

            'Set Payer label left boundary for centering
            lblPayer.Left = lblBill.Left + lblBill.Width - lblPayer.Width

            ' Income types can be chosen only while a real budget code, with ID above 0, is
            ' selected.
            cboIncomeType.Enabled = CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' The shared cmdSP is cleared of the six parameters added above so they do not pile up
            ' on its next use.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Returns the code income types belong to: the child in cboChild for a cumulating parent,
    ''' otherwise the code in cboBudgetCodes.
    ''' </summary>
    Private Function EffectiveBudgetCodeID() As Integer
        ' Both combos must hold a selected cComboItem. With a cumulating parent and nothing
        ' selected in cboChild, the cast result is Nothing and reading ID throws.
        If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
            Return CType(cboChild.SelectedItem, cComboItem).ID
        End If
        Return CType(cboBudgetCodes.SelectedItem, cComboItem).ID
    End Function

    ''' <summary>
    ''' Returns True when a type with this exact title already exists under the effective budget
    ''' code. The same title under another code is not counted. On error, the message is shown and
    ''' False is returned.
    ''' </summary>
    Public Function IncomeTypeExists(ByVal Title As String) As Boolean
        Dim numRecs As Integer = 0
        Dim rtnValue As Boolean = False

        Exc = ""

        Try
            ' Quotes are doubled for the SQL literal, so a title of Dues 'A' is sent as 'Dues
            ' ''A'''. The count is limited to the effective budget code.
            cmdTXT.CommandText = "SELECT COUNT(ID) FROM LookupIncomeTypes WHERE idDrawingBudget=" & EffectiveBudgetCodeID() & " AND Title = '" & Title.Replace("'", "''") & "'"

            Conn.Open()
            ' The scalar count is converted to Integer by implicit conversion. A count of 0 gives
            ' False, and any count above 0 gives True.
            numRecs = cmdTXT.ExecuteScalar

            rtnValue = (numRecs > 0)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

        Return rtnValue
    End Function
#End Region

End Class
