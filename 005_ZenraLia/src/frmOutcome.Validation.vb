' Checks the outcome form's fields before saving, and keeps the supplier display and the
' outcome-type and invoice-type combo boxes in step with their backing tables. FieldsValid runs
' every check in turn and adds each failure as a line of one message. It shows that message once
' at the end, so the user sees all problems together. InitSupplier fills the Supplier item from
' the database, and FieldsValid later treats a Nothing Supplier as no supplier chosen.
' RemoveComboItem and SetComboItem edit tblOutcomeTypes or tblInvoiceTypes, then update the
' matching combo. The three public subs share Exc: each clears it, stores any caught exception
' message, then logs and shows it.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

#Region "Module level variables:"

#End Region

#Region "Private methods:"

#Region "Combobox item functions:"

    ''' <summary>
    ''' Returns True only if no check fails. A failing check sets the result False and appends to
    ''' msg instead of returning, so the later checks still run. The True set first is overwritten
    ''' by the CompareDates result, which decides the starting value.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim DateBillInvalid As Boolean
        Dim res As clsCompareResult
        Dim i As Integer
        Dim msg As String
        Dim PCost As Decimal
        Dim PCostFound As Boolean
        Dim MTPY As Decimal
        Dim MTPYFound As Boolean
        Dim PCostLabels As String

        FieldsValid = True
        msg = ""
        PCostFound = False
        MTPYFound = False
        DateBillInvalid = False
        PCost = 0
        MTPY = 0

        PCostLabels = ""
        i = 0
        ' CompareDates supplies both the starting validity and a message. That message is appended
        ' with a newline even when the dates pass.
        res = myMod.CompareDates(DateOutcome.Value, PrevDate, NextDate, mFormState, myMod.Purposes.OUTCOME)
        FieldsValid = res.Result
        msg = msg & res.Message & vbNewLine

        ' The outcome date must fall in the organization's budget year. An outcome dated in any
        ' other year fails, even by one day.
        If myMod.Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
            FieldsValid = False
            msg = msg & "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & myMod.Organization.Budget.BudgetYear & ")." & vbNewLine
        End If

        ' Compares dates only, without the time of day, so a bill dated the same day as the
        ' outcome passes.
        If (DateBill.Checked) Then
            If DateOutcome.Value.Date < DateBill.Value.Date Then
                FieldsValid = False
                msg = msg & "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbNewLine
            End If
        End If

        ' ID 0 is the blank first entry, so it means nothing was selected. A budget code marked as
        ' a cumulator also needs a non-blank subcategory in cboChild.
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
            FieldsValid = False
            msg &= "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbNewLine
        Else
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                If CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
                    FieldsValid = False
                    msg &= "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbNewLine
                End If
            End If
        End If

        ' Uses the combo's text, not its selection, so a value the user typed is accepted as long
        ' as it is not blank.
        If VB.Trim(cboOutcomeType.Text).Length = 0 Then
            FieldsValid = False
            msg = msg & "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία." & vbNewLine
        End If

        If Supplier Is Nothing Then
            FieldsValid = False
            msg = msg & "Δεν έχετε επιλέξει προμηθευτή." & vbNewLine
        End If

        If VB.Trim(cboInvoiceType.Text).Length = 0 Then
            FieldsValid = False
            msg = msg & "Δεν έχετε επιλέξει ή πληκτρολογήσει το είδος παραστατικού." & vbNewLine
        ElseIf VB.Trim(VB.LCase(cboInvoiceType.Text)).Equals(VB.LCase(APDTypeTitle)) Then
            FieldsValid = False
            msg = msg & "Το είδος παραστατικού """ & VB.Trim(cboInvoiceType.Text) & """ που πληκτρολογήσατε είναι " & _
                        "δεσμευμένο και δεν μπορεί να χρησιμοποιηθεί." & vbNewLine
        End If

        If VB.Trim(txtReceipt.Text).Length = 0 Then
            FieldsValid = False
            msg = msg & "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό." & vbNewLine
        End If

        ' The ElseIf order means only the first failure is reported: blank, then negative, then
        ' above myMod.MaxAmount.
        If VB.Trim(txtFPA.Text).Length = 0 Then
            FieldsValid = False
            msg = msg & "Το ποσό Φ.Π.Α. είναι κενό." & vbNewLine
        ElseIf CDec(VB.Trim(txtFPA.Text)) < 0 Then
            FieldsValid = False
            msg = msg & "Το ποσό Φ.Π.Α. είναι αρνητικό." & vbNewLine
        ElseIf CDec(VB.Trim(txtFPA.Text)) > myMod.MaxAmount Then
            FieldsValid = False
            msg = msg & "Το ποσό Φ.Π.Α. είναι υπερβολικά μεγάλο." & vbNewLine
        End If

        ' A "%" sign is stripped, so "20%" and "20" both give 20. A blank or zero rate skips the
        ' rate check and the bill-date check below.
        If VB.Trim(txtTaxPercent.Text).Length > 0 Then
            PCost = CDec(VB.Trim(txtTaxPercent.Text).Replace("%", ""))

            If PCost <> 0 Then
                PCostFound = False
                ' The rate must equal one of myMod.TaxPercents exactly as a Decimal, so 20 and
                ' 20.00 match but 20.5 does not match 20.
                For Each p As Decimal In myMod.TaxPercents
                    If p = PCost Then
                        PCostFound = True
                        Exit For
                    End If
                Next

                If Not (PCostFound) Then
                    FieldsValid = False
                    msg = msg & "Ο συντελεστής παρακράτησης φόρου δεν είναι αποδεκτός." & vbNewLine

                    ' TaxPercents, TaxVisibles and TaxLabels are read at the same index. Only
                    ' visible rates are listed, each with two decimals and its label.
                    For i = 0 To myMod.TaxPercents.Length - 1
                        If myMod.TaxVisibles(i) Then
                            PCostLabels = PCostLabels & "  " & myMod.TaxPercents(i).ToString("0.00") & "% " & myMod.TaxLabels(i) & vbNewLine
                        End If
                    Next

                    msg = msg & "  Θα πρέπει να έχει τιμή 0,0% ή μία από τις πιο κάτω τιμές:" & vbNewLine & _
                          PCostLabels & vbNewLine
                End If

                ' A non-zero withholding rate needs a bill date that is not after the outcome
                ' date. DateBillInvalid records that this block already reported the bill date, so
                ' the MTPY block does not add the same message twice.
                If Not (DateBill.Checked) Then
                    FieldsValid = False
                    DateBillInvalid = True
                    msg = msg & "Δεν έχετε επιλέξει ημερομηνία του παραστατικού." & vbNewLine
                Else
                    If DateBill.Value.Date > DateOutcome.Value.Date Then
                        FieldsValid = False
                        DateBillInvalid = True
                        msg = msg & "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbNewLine
                    End If
                End If
            End If
        End If

        ' Follows the tax-rate pattern. PCostLabels is reset because it still holds the tax list
        ' from above.
        If VB.Trim(txtMTPYPercent.Text).Length > 0 Then
            MTPY = CDec(VB.Trim(txtMTPYPercent.Text).Replace("%", ""))
            PCostLabels = ""

            If MTPY <> 0 Then
                MTPYFound = False

                ' Walks the indices of MTPYVisibles and compares the typed value with MTPYPercents
                ' at each index.
                For i = 0 To myMod.MTPYVisibles.Count - 1
                    If MTPY = myMod.MTPYPercents(i) Then
                        MTPYFound = True
                        Exit For
                    End If
                Next

                If Not (MTPYFound) Then
                    FieldsValid = False
                    msg = msg & "Ο Μ.Τ.Π.Υ. πρέπει να έχει τιμή 0,0% ή μία από τις πιο κάτω τιμές:"
                    PCostLabels = ""

                    For i = 0 To myMod.MTPYPercents.Length - 1
                        If myMod.MTPYVisibles(i) Then
                            ' The rates are stored as whole percentages. Dividing by 100 lets the
                            ' "P" format print them, so 4 becomes 0.04 and shows as 4 percent.
                            PCostLabels &= "  " & (myMod.MTPYPercents(i) / 100).ToString("P") & vbNewLine
                        End If
                    Next

                    msg &= vbNewLine & PCostLabels & vbNewLine
                End If

                ' Adds a bill-date message only if the tax-rate block did not already add one.
                If Not (DateBill.Checked) Then
                    If Not DateBillInvalid Then
                        FieldsValid = False
                        msg = msg & "Δεν έχετε επιλέξει ημερομηνία του παραστατικού." & vbNewLine
                    End If
                Else
                    If DateBill.Value.Date > DateOutcome.Value.Date Then
                        If Not DateBillInvalid Then
                            FieldsValid = False
                            msg = msg & "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbNewLine
                        End If
                    End If
                End If
            End If
        End If

        ' When the outcome is tied to a bill (mIdBill > 0), a valid amount must also fit within
        ' what is still unpaid on that bill.
        If VB.Trim(txtAmount.Text).Length = 0 Then
            FieldsValid = False
            msg = msg & "Το συνολικό ποσό είναι κενό." & vbNewLine
        ElseIf CDec(VB.Trim(txtAmount.Text)) < 0 Then
            FieldsValid = False
            msg = msg & "Το συνολικό ποσό είναι αρνητικό." & vbNewLine
        ElseIf CDec(VB.Trim(txtAmount.Text)) > myMod.MaxAmount Then
            FieldsValid = False
            msg = msg & "Το συνολικό ποσό είναι υπερβολικά μεγάλο." & vbNewLine
        ElseIf mIdBill > 0 Then
            ' For a new outcome the amount may not exceed BillAmount minus AmountPaidForBill. For
            ' example, a bill of 100 with 30 already paid allows up to 70.
            If mFormState = myMod.FormStates.CreateNew Then
                If CDec(VB.Trim(txtAmount.Text)) > (BillAmount - AmountPaidForBill) Then
                    FieldsValid = False
                    msg = msg & "Το συνολικό ποσό (" & CDec(VB.Trim(txtAmount.Text)).ToString("C") & ") είναι μεγαλύτερο από το υπόλοιπο προς εξόφληση ποσό (" & (BillAmount - AmountPaidForBill).ToString("C") & ") του παραστατικού που αντλήσατε από το πρόχειρο παραστατικών." & vbNewLine
                End If
            Else
                ' When editing, AmountPaidForBill already includes this outcome's loaded amount,
                ' so that amount is removed before the new one is added. For example, a bill of
                ' 100 with 70 paid, 40 of it loaded here, accepts a new amount of 60, since 30 +
                ' 60 = 90.
                If (AmountPaidForBill - LoadedOutcomeAmount) + CDec(VB.Trim(txtAmount.Text)) > BillAmount Then
                    FieldsValid = False
                    msg = msg & "Το συνολικό ποσό (" & CDec(VB.Trim(txtAmount.Text)).ToString("C") & ") είναι μεγαλύτερο από το υπόλοιπο προς εξόφληση ποσό (" & (BillAmount - AmountPaidForBill).ToString("C") & ") του παραστατικού που αντλήσατε από το πρόχειρο παραστατικών." & vbNewLine
                End If
            End If
        End If

        ' Shows all collected lines in one exclamation box.
        If Not FieldsValid Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbNewLine & msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

    End Function

    ''' <summary>
    ''' Loads one supplier by ID into Supplier and lblSupplier. Unless exactly one row matches and
    ''' is read, Supplier is set to Nothing, which FieldsValid reports as no supplier chosen.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)

        Dim row As DataRow = Nothing

        Exc = ""

        Try
            ' Supplier starts as a fresh item, so a successful read fills a new object rather than
            ' one left from an earlier call.
            Supplier = New ListViewItem
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            ' Address is selected, and Category comes from a subquery on the supplier's
            ' idCategory.
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier
            Conn.Open()
            adGen.Fill(dsGen, "supplier")
            ' Zero rows or several rows both count as not found.
            If dsGen.Tables("supplier").Rows.Count = 1 Then
                row = dsGen.Tables("supplier").Rows(0)
                Supplier.Tag = IDSupplier
                ' Text holds the category, and sub-items 1 to 3 hold title, AFM and DOY.
                ' lblSupplier reads them by those indices, so their order matters.
                Supplier.Text = CStr(row.Item("Category"))
                Supplier.SubItems.Add(row.Item("Title"))
                Supplier.SubItems.Add(row.Item("AFM"))
                Supplier.SubItems.Add(row.Item("DOY"))
                lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems.Item(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems.Item(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems.Item(3).Text
            Else
                Supplier = Nothing
                lblSupplier.Text = ""
            End If

        Catch ex As Exception
            Exc = ex.Message
            Supplier = Nothing
        Finally
            ' The connection is closed whether the fill succeeded or threw.
            Conn.Close()
        End Try

        ' Logging and the error box come only after the connection is closed.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Picks the combo by comparing names with cboOutcomeType and cboInvoiceType, and does nothing
    ''' for any other combo. Removes the matching item and the first table row with that ID, then
    ''' selects index 0, the blank entry. It does that reset even when no item matched.
    ''' </summary>
    Public Sub RemoveComboItem(ByVal CBO As ComboBox, ByVal ItemID As Integer)

        Dim ComboItem As cComboItem = Nothing
        Dim rows As DataRow() = Nothing

        Exc = ""

        Try

            If CBO.Name.Equals(cboOutcomeType.Name) Then
                For Each item As cComboItem In cboOutcomeType.Items
                    If item.ID = ItemID Then
                        ComboItem = item
                        Exit For
                    End If
                Next

                If ComboItem IsNot Nothing Then
                    cboOutcomeType.Items.Remove(ComboItem)
                    ' The ID is placed directly into a DataTable.Select filter expression.
                    rows = tblOutcomeTypes.Select("ID=" & ItemID)

                    If rows.Length > 0 Then
                        tblOutcomeTypes.Rows.Remove(rows(0))
                    End If
                End If

                cboOutcomeType.SelectedIndex = 0

            ElseIf CBO.Name.Equals(cboInvoiceType.Name) Then
                For Each item As cComboItem In cboInvoiceType.Items
                    If item.ID = ItemID Then
                        ComboItem = item
                        Exit For
                    End If
                Next

                If ComboItem IsNot Nothing Then
                    cboInvoiceType.Items.Remove(ComboItem)
                    rows = tblInvoiceTypes.Select("ID=" & ItemID)

                    If rows.Length > 0 Then
                        tblInvoiceTypes.Rows.Remove(rows(0))
                    End If
                End If

                cboInvoiceType.SelectedIndex = 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' With IsNewItem it adds a table row with the given ID and title. Otherwise it renames the
    ''' existing row. In both cases the combo is cleared and rebuilt from the table, with a blank
    ''' ID-0 entry first, so the combo order follows the table's row order.
    ''' </summary>
    Public Sub SetComboItem(ByVal CBO As ComboBox, ByVal ItemText As String, ByVal ItemID As Integer, ByVal IsNewItem As Boolean)

        Dim ComboItem As cComboItem = Nothing
        Dim rows As DataRow() = Nothing
        Dim CurrentPtr As Integer = 0
        Dim row As DataRow = Nothing

        Exc = ""

        Try
            If CBO.Name.Equals(cboOutcomeType.Name) Then
                If IsNewItem Then
                    ' The selection is remembered by ID, not index, because adding a row changes
                    ' the list. It is restored below by matching that ID.
                    CurrentPtr = CType(cboOutcomeType.SelectedItem, cComboItem).ID
                    row = tblOutcomeTypes.NewRow
                    row("ID") = ItemID
                    row("Title") = ItemText
                    tblOutcomeTypes.Rows.Add(row)
                    cboOutcomeType.Items.Clear()
                    cboOutcomeType.Items.Add(New cComboItem("", 0))

                    For Each row In tblOutcomeTypes.Rows
                        cboOutcomeType.Items.Add(New cComboItem(row))
                    Next

                    For Each item As cComboItem In cboOutcomeType.Items
                        If item.ID = CurrentPtr Then
                            cboOutcomeType.SelectedItem = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As cComboItem In cboOutcomeType.Items
                        If item.ID = ItemID Then
                            ComboItem = item
                            Exit For
                        End If
                    Next

                    If ComboItem IsNot Nothing Then
                        ' For a rename the rebuilt list keeps the same items in the same order, so
                        ' restoring the saved index reselects the same entry.
                        CurrentPtr = cboOutcomeType.SelectedIndex
                        rows = tblOutcomeTypes.Select("ID=" & ItemID)

                        If rows.Length > 0 Then
                            rows(0)("Title") = ItemText
                            cboOutcomeType.Items.Clear()
                            cboOutcomeType.Items.Add(New cComboItem("", 0))

                            For Each row In tblOutcomeTypes.Rows
                                cboOutcomeType.Items.Add(New cComboItem(row))
                            Next

                            cboOutcomeType.SelectedIndex = CurrentPtr
                        End If

                    End If
                End If
            ElseIf CBO.Name.Equals(cboInvoiceType.Name) Then
                ' Same add-or-rename steps as for outcome types, applied to tblInvoiceTypes and
                ' cboInvoiceType.
                If IsNewItem Then
                    CurrentPtr = CType(cboInvoiceType.SelectedItem, cComboItem).ID
                    row = tblInvoiceTypes.NewRow
                    row("ID") = ItemID
                    row("Title") = ItemText
                    tblInvoiceTypes.Rows.Add(row)
                    cboInvoiceType.Items.Clear()
                    cboInvoiceType.Items.Add(New cComboItem("", 0))

                    For Each row In tblInvoiceTypes.Rows
                        cboInvoiceType.Items.Add(New cComboItem(row))
                    Next

                    For Each item As cComboItem In cboInvoiceType.Items
                        If item.ID = CurrentPtr Then
                            cboInvoiceType.SelectedItem = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As cComboItem In cboInvoiceType.Items
                        If item.ID = ItemID Then
                            ComboItem = item
                            Exit For
                        End If
                    Next

                    If ComboItem IsNot Nothing Then
                        CurrentPtr = cboInvoiceType.SelectedIndex
                        rows = tblInvoiceTypes.Select("ID=" & ItemID)

                        If rows.Length > 0 Then
                            rows(0)("Title") = ItemText
                            cboInvoiceType.Items.Clear()
                            cboInvoiceType.Items.Add(New cComboItem("", 0))

                            For Each row In tblInvoiceTypes.Rows
                                cboInvoiceType.Items.Add(New cComboItem(row))
                            Next

                            cboInvoiceType.SelectedIndex = CurrentPtr
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

#End Region

#End Region

End Class
