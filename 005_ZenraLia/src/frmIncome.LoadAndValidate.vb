' Validates the income form's fields and loads an existing income record into the form for
' editing. LoadIncome reads the tblIncomes row and sets PrevDate and NextDate from the
' neighbouring records. It selects the matching combo items through SelectComboItem and loads the
' payer from the member, friend or supplier tables, depending on which id is set. FieldsValid
' later checks the same controls against the PrevDate, NextDate and mFormState that LoadIncome
' stored. SetIncomeCancelled marks the loaded record as cancelled and disables saving, but only in
' Edit state.
Partial Public Class frmIncome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every rule instead of stopping at the first failure. Each failed rule sets CanContinue
    ''' to False and appends one line to mResult, so the user sees all problems in a single message
    ''' box. Returns True only when no rule failed.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim ValidResult As clsCompareResult
        Dim CCI As cComboItem
        Dim CCT As cComboItem
        Dim mResult As String
        Dim CanContinue As Boolean

        DateIncome.Focus()
        CanContinue = True
        mResult = ""

        ' Both combos are read as cComboItem without a Nothing check, so each must have a selected
        ' item, because CCI.ID and CCT.ID are read below.
        CCI = cboBudgetCodes.SelectedItem
        CCT = cboIncomeType.SelectedItem

        ' Its Result overwrites CanContinue instead of combining with it. This works only because
        ' it is the first check; a check placed before it would have its failure lost.
        ValidResult = CompareDates(DateIncome.Value, PrevDate, NextDate, mFormState, Purposes.INCOME)
        CanContinue = ValidResult.Result
        mResult = mResult & ValidResult.Message & vbCrLf

        'ΕΛΕΓΧΟΣ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ
        If Organization.Budget.BudgetYear <> DateIncome.Value.Year Then
            ' The voucher date's year must equal the organization's budget year, whatever the date
            ' range check above decided.
            CanContinue = False
            mResult = mResult & "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        End If

        ' ID 0 marks the "nothing chosen" entry. For a cumulator budget code, a sub-category must
        ' also be chosen in cboChild.
        If CCI.ID = 0 Then
            CanContinue = False
            mResult = mResult & "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbCrLf
        Else
            If CCI.IsCumulator Then
                If CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
                    CanContinue = False
                    mResult = mResult & "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
                End If
            End If
        End If

        ' The income type's flags decide which payer rules apply. ShowList requires a member or a
        ' friend. Otherwise ShowCustomer requires a customer, a receipt and a VAT amount.
        ' Otherwise an income source is required.
        If CCT.ID = 0 Then
            CanContinue = False
            mResult = mResult & "Δεν έχετε επιλέξει αιτιολογία." & vbCrLf
        Else
            'Διάβαση για δικαιούχο
            If CCT.ShowList Then
                ' Any list type other than Members is treated as friends. Both cases use the same
                ' Member field, rejecting both Nothing and IdMember 0.
                If CCT.ListType = cComboItem.ListTypes.Members Then
                    If Member Is Nothing Then
                        CanContinue = False
                        mResult = mResult & "Δεν έχετε επιλέξει μέλος." & vbCrLf
                    Else
                        If Member.IdMember = 0 Then
                            CanContinue = False
                            mResult = mResult & "Δεν έχετε επιλέξει μέλος." & vbCrLf
                        End If
                    End If
                Else
                    'Friend
                    If Member Is Nothing Then
                        CanContinue = False
                        mResult = mResult & "Δεν έχετε επιλέξει φίλο." & vbCrLf
                    Else
                        If Member.IdMember = 0 Then
                            CanContinue = False
                            mResult = mResult & "Δεν έχετε επιλέξει φίλο." & vbCrLf
                        End If
                    End If
                End If
            Else
                If CCT.ShowCustomer Then
                    If Customer Is Nothing Then
                        CanContinue = False
                        mResult = mResult & "Δεν έχετε επιλέξει πελάτη." & vbCrLf
                    End If

                    If Trim(txtReceipt.Text).Length = 0 Then
                        CanContinue = False
                        mResult = mResult & "Το πεδίο ""Παραστατικό"" είναι κενό." & vbCrLf
                    End If

                    ' The VAT amount follows the same range as the voucher amount: not empty,
                    ' above zero and at most MaxAmount. For example, "0" fails the second check.
                    If Trim(txtFPA.Text).Length = 0 Then
                        CanContinue = False
                        mResult = mResult & "Το ποσό Φ.Π.Α. είναι κενό." & vbCrLf
                    Else
                        If CDec(Trim(txtFPA.Text)) <= 0 Then
                            CanContinue = False
                            mResult = mResult & "Το ποσό Φ.Π.Α. είναι ίσο ή μικρότερο του μηδενός." & vbCrLf
                        Else
                            If CDec(Trim(txtFPA.Text)) > MaxAmount Then
                                CanContinue = False
                                mResult = mResult & "Το ποσό Φ.Π.Α. είναι υπερβολικά μεγάλο." & vbCrLf
                            End If
                        End If
                    End If
                Else
                    ' Reads the combo's Text, so a typed source passes as well as a selected one.
                    If Trim(cboIncomeSource.Text).Length = 0 Then
                        CanContinue = False
                        mResult = mResult & "Δεν έχετε επιλέξει ή πληκτρολογήσει προέλευση." & vbCrLf
                    End If
                End If

            End If
        End If

        ' Accepted range is above 0 up to and including MaxAmount. For example, "0" or "-5" fails
        ' the first comparison.
        If Trim(txtAmount.Text).Length = 0 Then
            CanContinue = False
            mResult = mResult & "Το ποσό εντάλματος είναι κενό." & vbCrLf
        Else
            'Έλεγχος ποσού
            If CDec(Trim(txtAmount.Text)) <= 0 Then
                CanContinue = False
                mResult = mResult & "Το ποσό εντάλματος είναι ίσο ή μικρότερο του μηδενός." & vbCrLf
            Else
                If CDec(Trim(txtAmount.Text)) > MaxAmount Then
                    CanContinue = False
                    mResult = mResult & "Το ποσό εντάλματος είναι υπερβολικά μεγάλο." & vbCrLf
                End If
            End If
        End If

        ' Shows one box with all collected messages, and only when at least one rule failed.
        If Not CanContinue Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & mResult, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return CanContinue

    End Function

    ''' <summary>
    ''' Scans the items in order and selects the first one whose ID matches, also copying its Text.
    ''' If nothing matches, the combo is left as it was. Every item must be a cComboItem for the For
    ''' Each cast to succeed.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)

        For Each CCI As cComboItem In CBO.Items
            If CCI.ID = ID Then
                CBO.SelectedItem = CCI
                CBO.Text = CCI.Text
                Exit Sub
            End If
        Next

    End Sub

    Public Sub LoadIncome(ByVal FormState As FormStates, ByVal IdIncome As Long, ByVal GridRow As DataRow)

        Dim DRI As DataRow = Nothing
        Dim DRM As DataRow = Nothing
        ' Reset so that the check after the Try block reports only errors raised in this call.
        Exc = ""
        Me.mFormState = FormState
        Me.mIdIncome = IdIncome
        Me.mGridRow = GridRow


        Me.Text = "Ένταλμα είσπραξης (επεξεργασία)"

        ClearFields()

        Try
            btnAddToTemp.Enabled = False
            cmdTXT.CommandText = "SELECT * FROM tblIncomes WHERE idIncome=" & mIdIncome
            adGen.SelectCommand = cmdTXT

            ResetPayerPanel()

            ' The dataset tables are filled by name, so clearing first keeps rows from earlier
            ' loads from coming before this record's rows at index 0.
            ClearDataset()
            ' One open connection serves every Fill and ExecuteScalar below and is closed in
            ' Finally, whatever the outcome.
            Conn.Open()
            adGen.Fill(dsGen, "income")

            ' If no record has this id, Rows(0) throws, and the catch reports the error.
            DRI = dsGen.Tables("income").Rows(0)

            ' PrevDate is the latest date among records with lower ids and NextDate the earliest
            ' among higher ids. CompareDates in FieldsValid uses them to keep dates in id order.
            cmdTXT.CommandText = "SELECT MAX(DateIncome) FROM tblIncomes WHERE idIncome<" & mIdIncome
            PrevDate = cmdTXT.ExecuteScalar
            cmdTXT.CommandText = "SELECT MIN(DateIncome) FROM tblIncomes WHERE idIncome>" & mIdIncome
            NextDate = cmdTXT.ExecuteScalar

            'Budget
            If tblBudgetCodes.Select("idDrawingBudget=" & DRI.Item("idDrawingBudget"))(0)("CumulateTo") = 0 Then
                ' CumulateTo 0 means the record's budget code is top-level and is selected
                ' directly. Otherwise the parent code from CumulateTo goes into cboBudgetCodes and
                ' the record's own code into cboChild.
                SelectComboItem(cboBudgetCodes, CInt(DRI.Item("idDrawingBudget")))
            Else
                SelectComboItem(cboBudgetCodes, tblBudgetCodes.Select("idDrawingBudget=" & DRI.Item("idDrawingBudget"))(0)("CumulateTo"))
                SelectComboItem(cboChild, DRI.Item("idDrawingBudget"))
            End If
            SelectComboItem(cboIncomeType, CInt(DRI.Item("idIncomeType")))
            txtComments.Text = DRI.Item("Comments")

            ' Editing controls start enabled; a record tied to a receipt locks them again below.
            DateIncome.Enabled = True

            txtAmount.Enabled = True
            txtComments.Enabled = True

            cboBudgetCodes.Enabled = True

            fMain.btnSave.Enabled = True

            ' A record with a receipt loads its payer from members or friends and becomes
            ' read-only, with saving disabled. The friends query matches the friends table's
            ' idMember column against the record's idFriend.
            If DRI.Item("idReceipt") > 0 Then
                If DRI.Item("idMember") > 0 Then
                    cmdTXT.CommandText = "SELECT * FROM tblMembers WHERE idMember=" & DRI.Item("idMember")
                    ButtonPurpose = ButtonPurposes.Members
                Else
                    cmdTXT.CommandText = "SELECT * FROM tblFriends WHERE idMember=" & DRI.Item("idFriend")
                    ButtonPurpose = ButtonPurposes.Friends
                End If

                adGen.Fill(dsGen, "member")
                DRM = dsGen.Tables("member").Rows(0)

                Member = New cMember(DRM, cMember.Purposes.MemberList)
                lblCustomer.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName

                lblReceipt.Text = DRI.Item("Receipt")

                DateIncome.Enabled = False
                txtComments.Enabled = False
                cboIncomeSource.Enabled = False
                txtAmount.Enabled = False
                cboBudgetCodes.Enabled = False

                lblReceipt.Visible = True

                fMain.btnSave.Enabled = False
            Else
                ' Without a receipt, the payer comes from the first positive id among idMember,
                ' idFriend and idSupplier, in that order. mIndexPurpose and ButtonPurpose are set
                ' to match.
                If DRI.Item("idMember") > 0 Then
                    cmdTXT.CommandText = "SELECT * FROM tblMembers WHERE idmember=" & DRI.Item("idMember")
                    adGen.Fill(dsGen, "member")
                    DRM = dsGen.Tables("member").Rows(0)

                    Member = New cMember(DRM, cMember.Purposes.MemberList)
                    lblCustomer.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName


                    mIndexPurpose = IndexPurposes.Members
                    ButtonPurpose = ButtonPurposes.Members
                ElseIf DRI.Item("idFriend") > 0 Then
                    cmdTXT.CommandText = "SELECT * FROM tblFriends WHERE idmember=" & DRI.Item("idFriend")
                    adGen.Fill(dsGen, "member")
                    DRM = dsGen.Tables("member").Rows(0)

                    Member = New cMember(DRM, cMember.Purposes.MemberList)
                    lblCustomer.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName


                    mIndexPurpose = IndexPurposes.Friends
                    ButtonPurpose = ButtonPurposes.Friends

                ElseIf DRI.Item("idSupplier") > 0 Then
                    ' The supplier becomes the Customer item: Category as its text, idSupplier in
                    ' Tag, and Title, AFM and DOY as sub-items 1 to 3. Sub-item 0 is the item text
                    ' itself.
                    cmdTXT.CommandText = "SELECT SC.Title AS Category,LS.Title,AFM,DOY FROM LookupSupplierCategories AS SC JOIN LookupSuppliers AS LS ON SC.ID=LS.idCategory WHERE idSupplier=" & DRI.Item("idSupplier")
                    adGen.Fill(dsGen, "supplier")
                    DRM = dsGen.Tables("supplier").Rows(0)

                    Customer = New ListViewItem(DRM.Item("Category").ToString)
                    Customer.Tag = DRI.Item("idSupplier")
                    Customer.SubItems.Add(DRM.Item("Title"))
                    Customer.SubItems.Add(DRM.Item("AFM"))
                    Customer.SubItems.Add(DRM.Item("DOY"))

                    lblCustomer.Text = Customer.Text & ": " & Customer.SubItems(1).Text & ", Α.Φ.Μ.: " & Customer.SubItems(2).Text & ", Δ.Ο.Υ.: " & Customer.SubItems(3).Text
                    txtReceipt.Text = DRI.Item("Receipt")
                    ' Receipt and VAT fields are enabled here because FieldsValid requires them
                    ' for customer income types.
                    txtReceipt.Enabled = True

                    txtFPA.Enabled = True
                    mIndexPurpose = IndexPurposes.None
                    ButtonPurpose = ButtonPurposes.Customers

                Else
                    lblPayer.Text = ""
                End If
            End If

            ' A source id of 0 or less leaves cboIncomeSource unselected.
            If DRI.Item("idIncomeSource") > 0 Then
                SelectComboItem(cboIncomeSource, CInt(DRI.Item("idIncomeSource")))
            End If

            ' Formatted as currency with the current culture.
            lblPayable.Text = CDec(DRI.Item("Amount")).ToString("C")
            txtAmount.Text = DRI.Item("Amount")
            txtFPA.Text = DRI.Item("FPA")
            DateIncome.Value = CDate(DRI.Item("DateIncome"))

            ShowEuro(txtAmount)
            ShowEuro(txtFPA)

            ' The cancelled flag is kept in the label's Tag; SetIncomeCancelled sets the same Tag
            ' to True.
            lblCancelled.Tag = DRI.Item("isCancelled")

            If CBool(DRI.Item("isCancelled")) Then
                lblCancelled.BackColor = Color.Maroon
                lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
            Else
                lblCancelled.BackColor = Color.Gainsboro
                lblCancelled.Text = ""
            End If

            Me.Text = "Ένταλμα είσπραξης (επεξεργασία) | No: " & mIdIncome & " | Ημερομηνία: " & CDate(DRI.Item("DateIncome")).ToString(FormatDateSimple)

            ' Saving stays disabled if the receipt branch already disabled it, and is also
            ' disabled for a cancelled record.
            fMain.btnSave.Enabled = fMain.btnSave.Enabled AndAlso Not CBool(DRI.Item("isCancelled"))

            ' Right-aligns lblPayer to lblBill's right edge.
            lblPayer.Left = lblBill.Left + lblBill.Width - lblPayer.Width

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        ' Logged and shown only after the connection has been closed in Finally.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Has effect only in Edit state. It applies the same cancelled look as LoadIncome and blocks
    ''' saving.
    ''' </summary>
    Public Sub SetIncomeCancelled()
        If mFormState = FormStates.Edit Then
            lblCancelled.BackColor = Color.Maroon
            lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
            lblCancelled.Tag = True
            fMain.btnSave.Enabled = False
        End If
    End Sub


End Class
