' Manages the form's temporary income list and the combo boxes that feed it. PopulateCombos fills
' the budget-code and income-source lists, each with a blank first item whose ID is 0. AddToTemp
' reads the entry controls into a new or selected row of IncomesTemp, and BuildGrid binds that
' table to grdInvoices and renumbers its ids. RemoveComboItem and SetComboItem keep a combo and
' its backing table (tblIncomeSources or tblIncomeTypes) in step. Every method routes failures
' through the shared Exc field, which it clears first and then logs and shows once at the end.
Partial Public Class frmIncome
	Inherits System.Windows.Forms.Form

	Private Sub AddToTemp()
		'Εισαγωγή εσόδου στο πρόχειρο
		Dim CumulatorRow(), IncomeRow As DataRow
		Dim Amount, FPA As Decimal
		Dim IncomeCumulators() As DataRow

		' The early exits leave Exc untouched; it is cleared only once the method commits to
		' saving.
		If IsInserting Then Exit Sub
		If Not FieldsValid() Then Exit Sub 'επειδή ενδέχεται να έχουν αλλάξει
		If TempRowExist() Then
			' Υπάρχει ομοιότητα πριν την εισαγωγή
			If Exc.Length = 0 Then 'Γίνεται στην περίπτωση που το προς εισαγωγή έσοδο δεν είναι αναλλοίωτο αντίγραφο ήδη υπάρχοντος
				If MsgBox("Υπάρχει στο πρόχειρο ήδη μία εγγραφή με τα ίδια ακριβώς στοιχεία." & vbCrLf & _
						  "Θέλετε ωστόσο να γίνει προσθήκη στο πρόχειρο;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
			End If
		End If

		IncomeCumulators = Nothing
		CumulatorRow = Nothing
		IncomeRow = Nothing
		Amount = 0
		FPA = 0
		IncomeCumulators = Nothing
		Exc = ""
		' IsPopulating stays True for the whole update and is reset in Finally, so an exception
		' cannot leave it set.
		Try
			IsPopulating = True
			DateIncome.Focus()
			' The euro sign is stripped before conversion; an empty or non-numeric amount makes
			' CDec throw, which ends here as a logged error and no row is saved.
			Amount = CDec(Trim(txtAmount.Text.Replace("€", "")))
			' The VAT box is optional: if it is blank, FPA stays 0.
			If Trim(txtFPA.Text).Length > 0 Then FPA = CDec(Trim(txtFPA.Text.Replace("€", "")))
			' With no grid row selected a new row is built; otherwise the existing temp row with
			' the selected idIncome is overwritten.
			If SelRow Is Nothing Then
				' TempIncomeID continues from the count BuildGrid left, e.g. after three
				' renumbered rows the new row gets id 4.
				TempIncomeID += 1
				IncomeRow = IncomesTemp.NewRow
				IncomeRow("idIncome") = TempIncomeID
				' When a cumulator (summary) code is chosen, the row records the code picked in
				' cboChild, so the stored idDrawingBudget always comes from a non-cumulator
				' selection.
				If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
					IncomeRow("idDrawingBudget") = DirectCast(cboChild.SelectedItem, cComboItem).ID
				Else
					IncomeRow("idDrawingBudget") = DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID
				End If
				IncomeRow("idIncomeType") = DirectCast(cboIncomeType.SelectedItem, cComboItem).ID 'Αιτιολογία της είσπραξης
				IncomeRow("IncomeType") = cboIncomeType.Text
				IncomeRow("IncomeSource") = ""
				IncomeRow("idIncomeSource") = 0
				IncomeRow("idFriend") = 0
				IncomeRow("idMember") = 0
				IncomeRow("idSupplier") = 0

				'Updating member fields
				CumulatorRow = tblBudgetCodes.Select("idDrawingBudget=" & IncomeRow("idDrawingBudget"))
				' A member or friend sets the source text first; a Customer below overwrites that
				' text, though the idMember or idFriend value stays set.
				If Member IsNot Nothing Then
					If mIndexPurpose = IndexPurposes.Members Then
						IncomeRow("idMember") = Member.IdMember
						IncomeRow("IncomeSource") = "Μέλος: " & Member.IdMember & ", " & Member.LastName & " " & Member.FirstName & " (" & Member.FatherName & ")"
					Else
						IncomeRow("idFriend") = Member.IdMember
						IncomeRow("IncomeSource") = "Φίλος: " & Member.IdMember & ", " & Member.LastName & " " & Member.FirstName & " (" & Member.FatherName & ")"
					End If
				End If

				If Customer IsNot Nothing Then
					IncomeRow("idSupplier") = Customer.Tag
					IncomeRow("IncomeSource") = Customer.Text & ": " & Customer.SubItems(1).Text & ", Α.Φ.Μ.: " & Customer.SubItems(2).Text & ", Δ.Ο.Υ.: " & Customer.SubItems(3).Text
				End If

				' The source combo has the final say: an item with ID > 0 replaces both text and
				' id, while free text or the blank item is used only when neither a member nor a
				' customer is attached.
				If cboIncomeSource.SelectedItem Is Nothing Then
					If Customer Is Nothing And Member Is Nothing Then IncomeRow("IncomeSource") = cboIncomeSource.Text
				ElseIf DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID > 0 Then
					IncomeRow("IncomeSource") = cboIncomeSource.Text
					IncomeRow("idIncomeSource") = DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID
				Else
					If Customer Is Nothing And Member Is Nothing Then IncomeRow("IncomeSource") = cboIncomeSource.Text
				End If

				' If the code rolls up into a cumulator, the title becomes "code : parent title \
				' own title"; otherwise it is "code : own title".
				IncomeCumulators = tblCumulators.Select("idDrawingBudget=" & CumulatorRow(0).Item("CumulateTo"))
				If IncomeCumulators.Length > 0 Then
					IncomeRow("BudgetCodeTitle") = CumulatorRow(0).Item("BudgetCode") & " : " & IncomeCumulators(0).Item("Title") & " \ " & CumulatorRow(0).Item("Title")
				Else
					IncomeRow("BudgetCodeTitle") = CumulatorRow(0).Item("BudgetCode") & " : " & CumulatorRow(0).Item("Title")
				End If
				' Formatting with "0.00" and converting back rounds to two decimals, e.g. 12.345
				' is stored as 12.35.
				IncomeRow("Amount") = CDec(Amount.ToString("0.00"))
				' The date is stored as text in the FormatDateSimple format, not as a DateTime.
				IncomeRow("DateIncome") = DateIncome.Value.ToString(FormatDateSimple)
				IncomeRow("BudgetCode") = CumulatorRow(0).Item("BudgetCode")
				IncomeRow("CodeTitle") = CumulatorRow(0).Item("Title")
				IncomeRow("Receipt") = Trim(txtReceipt.Text)
				IncomeRow("Comments") = Trim(txtComments.Text)
				IncomeRow("FPA") = CDec(FPA.ToString("0.00"))
				IncomesTemp.Rows.Add(IncomeRow)
			Else
				' Select(...)(0) throws if no temp row has the selected idIncome; the exception is
				' reported like any other.
				IncomeRow = IncomesTemp.Select("idIncome=" & SelRow.Cells("idIncome").Value)(0)
				If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
					IncomeRow("idDrawingBudget") = DirectCast(cboChild.SelectedItem, cComboItem).ID
				Else
					IncomeRow("idDrawingBudget") = DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID
				End If
				IncomeRow("idIncomeType") = DirectCast(cboIncomeType.SelectedItem, cComboItem).ID 'Αιτιολογία της είσπραξης
				IncomeRow("IncomeType") = cboIncomeType.Text
				IncomeRow("IncomeSource") = ""
				IncomeRow("idIncomeSource") = 0

				'Updating member fields
				CumulatorRow = tblBudgetCodes.Select("idDrawingBudget=" & IncomeRow("idDrawingBudget"))
				' Unlike a new row, an edited row may still carry ids from an earlier save, so
				' both idMember and idFriend are rewritten explicitly here.
				If Member IsNot Nothing Then
					If mIndexPurpose = IndexPurposes.Members Then
						IncomeRow("idMember") = Member.IdMember
						IncomeRow("idFriend") = 0
						IncomeRow("IncomeSource") = "Μέλος: " & Member.IdMember & ", " & Member.LastName & " " & Member.FirstName & " (" & Member.FatherName & ")"
					Else
						IncomeRow("idMember") = 0
						IncomeRow("idFriend") = Member.IdMember
						IncomeRow("IncomeSource") = "Φίλος: " & Member.IdMember & ", " & Member.LastName & " " & Member.FirstName & " (" & Member.FatherName & ")"
					End If
				Else
					IncomeRow("idMember") = 0
					IncomeRow("idFriend") = 0
				End If
				' idSupplier is reset before the Customer check so that removing a customer clears
				' the old supplier link.
				IncomeRow("idSupplier") = 0
				If Customer IsNot Nothing Then
					IncomeRow("idSupplier") = Customer.Tag
					IncomeRow("IncomeSource") = Customer.Text & ": " & Customer.SubItems(1).Text & ", Α.Φ.Μ.: " & Customer.SubItems(2).Text & ", Δ.Ο.Υ.: " & Customer.SubItems(3).Text
				End If
				If cboIncomeSource.SelectedItem Is Nothing Then
					If Customer Is Nothing And Member Is Nothing Then IncomeRow("IncomeSource") = cboIncomeSource.Text
				ElseIf DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID > 0 Then
					IncomeRow("IncomeSource") = cboIncomeSource.Text
					IncomeRow("idIncomeSource") = DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID
				Else
					If Customer Is Nothing And Member Is Nothing Then IncomeRow("IncomeSource") = cboIncomeSource.Text
				End If

				IncomeCumulators = tblCumulators.Select("idDrawingBudget=" & CumulatorRow(0).Item("CumulateTo"))
				If IncomeCumulators.Length > 0 Then
					IncomeRow("BudgetCodeTitle") = CumulatorRow(0).Item("BudgetCode") & " : " & IncomeCumulators(0).Item("Title") & " \ " & CumulatorRow(0).Item("Title")
				Else
					IncomeRow("BudgetCodeTitle") = CumulatorRow(0).Item("BudgetCode") & " : " & CumulatorRow(0).Item("Title")
				End If
				IncomeRow("Amount") = CDec(Amount.ToString("0.00"))
				IncomeRow("DateIncome") = DateIncome.Value.ToString(FormatDateSimple)
				IncomeRow("BudgetCode") = CumulatorRow(0).Item("BudgetCode")
				IncomeRow("CodeTitle") = CumulatorRow(0).Item("Title")
				IncomeRow("Receipt") = Trim(txtReceipt.Text)
				IncomeRow("Comments") = Trim(txtComments.Text)
				IncomeRow("FPA") = CDec(FPA.ToString("0.00"))
			End If

			' After every successful save, all grid rows are made read-only again.
			For Each rw As DataGridViewRow In grdInvoices.Rows
				rw.ReadOnly = True
			Next
			ShowTempSumary()
		Catch ex As Exception
			Exc = ex.Message
		Finally
			IsPopulating = False
		End Try

		' The error is reported after Finally, so IsPopulating is already False when the message
		' box opens.
		If Exc.Length > 0 Then
			LogError(New StackTrace, Me.Name, Exc, "")
			MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If
	End Sub
	Private Sub BuildGrid()
		'Εμφάνιση εσόδων του προσωρινού πίνακα
		Dim CumulatorRow() As DataRow
		Dim Row As DataRow
		Dim C As DataGridViewColumn

		Row = Nothing
		CumulatorRow = Nothing
		Exc = ""
		Try
			' The counter restarts at 0 and ends equal to the row count, which AddToTemp relies on
			' for the next new id.
			TempIncomeID = 0  'Οι δείκτες του προσωρινού πίνακα
			' Binding comes before the loop, so the title and id changes below are made on the
			' rows the grid already shows.
			grdInvoices.DataSource = IncomesTemp

			'Εφαρμογή τίτλου κωδικού διπλογραφικού
			For Each Row In IncomesTemp.Rows
				TempIncomeID += 1 'άθροιση του id
				' This lookup uses the row's own CumulateTo column, whereas AddToTemp looks it up
				' through tblBudgetCodes; the separator here is ": " rather than " : ".
				CumulatorRow = tblCumulators.Select("idDrawingBudget=" & Row("CumulateTo"))
				If CumulatorRow.Length > 0 Then
					Row("BudgetCodeTitle") = Row("BudgetCode") & ": " & CumulatorRow(0).Item("Title") & " \ " & Row("CodeTitle")
				Else
					Row("BudgetCodeTitle") = Row("BudgetCode") & ": " & Row("CodeTitle")
				End If
				' Ids follow table order, not display order: the grid is sorted by date only
				' afterwards, so the visible ids need not be ascending.
				Row("idIncome") = TempIncomeID
			Next
			' Both the date sort and the column setup rely on DataGridView columns named after the
			' IncomesTemp fields; a missing column throws and is reported.
			grdInvoices.Sort(grdInvoices.Columns("DateIncome"), System.ComponentModel.ListSortDirection.Ascending)

			'Global view
			grdInvoices.Columns("idIncome").Visible = False
			grdInvoices.Columns("idDrawingBudget").Visible = False
			grdInvoices.Columns("idIncomeSource").Visible = False
			grdInvoices.Columns("idIncomeType").Visible = False
			grdInvoices.Columns("idMember").Visible = False
			grdInvoices.Columns("idFriend").Visible = False
			grdInvoices.Columns("idSupplier").Visible = False
			grdInvoices.Columns("Comments").Visible = False
			grdInvoices.Columns("FPA").Visible = False
			grdInvoices.Columns("Receipt").Visible = False
			grdInvoices.Columns("BudgetCode").Visible = False
			grdInvoices.Columns("CodeTitle").Visible = False
			grdInvoices.Columns("CumulateTo").Visible = False
			grdInvoices.Columns("DateIncome").HeaderText = "Ημερομηνία"
			grdInvoices.Columns("Amount").HeaderText = "Ποσό"
			grdInvoices.Columns("IncomeType").HeaderText = "Αιτιολογία"
			grdInvoices.Columns("BudgetCodeTitle").HeaderText = "Κεφ. προϋπολογισμού"
			grdInvoices.Columns("IncomeSource").HeaderText = "Προέλευση"

			'Formatting
			grdInvoices.Columns("Amount").DefaultCellStyle.Format = "C"

			'Column width
			grdInvoices.Columns("DateIncome").Width = 100
			grdInvoices.Columns("Amount").Width = 100
			grdInvoices.Columns("IncomeType").Width = 140
			grdInvoices.Columns("BudgetCodeTitle").Width = 180
			grdInvoices.Columns("IncomeSource").Width = 180
			' Programmatic sort mode means clicking a header no longer sorts; only code such as
			' the Sort call above orders the rows.
			For Each C In grdInvoices.Columns
				C.SortMode = DataGridViewColumnSortMode.Programmatic
				C.ReadOnly = True
			Next

			grdInvoices.ClearSelection()
		Catch ex As Exception
			Exc = ex.Message
		Finally
			' IsPopulating is cleared on every exit, including after an exception, even though
			' this method never sets it.
			IsPopulating = False
		End Try

		If Exc.Length > 0 Then
			LogError(New StackTrace, Me.Name, Exc, "")
			MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If
	End Sub
	Private Sub PopulateCombos()
		'Προσθήκη ειδών στον κωδικό διπλογραφικού
		Dim Row As DataRow
		Dim Item As cComboItem
		Dim Row1() As DataRow

		Row = Nothing
		Item = Nothing
		Row1 = Nothing

		Exc = ""
		Try
			' Any member picked earlier is replaced with a fresh cMember object.
			Member = New cMember
			cboBudgetCodes.Items.Clear()
			cboIncomeSource.Items.Clear()
			cboIncomeType.Items.Clear()
			cboChild.Items.Clear()

			cboBudgetCodes.Text = ""
			cboIncomeSource.Text = ""
			cboIncomeType.Text = ""

			'Blank item
			cboBudgetCodes.Items.Add(New cComboItem("", 0))
			cboIncomeSource.Items.Add(New cComboItem("", 0))
			cboIncomeType.Items.Add(New cComboItem("", 0))
			cboChild.Items.Add(New cComboItem("", 0))

			'Budget codes
			For Each Row In tblBudgetCodes.Select("CumulateTo=0", "Title ASC")
				Item = New cComboItem
				Item.ID = Row("idDrawingBudget")
				Item.Text = Row("BudgetCode") & ": " & Row("Title")
				Item.IsCumulator = False
				cboBudgetCodes.Items.Add(Item)
			Next

			'Add cumulators - Summaries
			For Each Row In tblCumulators.Rows
				Item = New cComboItem
				Item.ID = Row("idDrawingBudget")
				Item.Text = Row("BudgetCode") & ": " & Row("Title")
				' IsCumulator tells AddToTemp to take the actual code from cboChild instead of
				' this item.
				Item.IsCumulator = True
				cboBudgetCodes.Items.Add(Item)
			Next

			'Source of income
			For Each Row In tblIncomeSources.Rows
				cboIncomeSource.Items.Add(New cComboItem(Row))
			Next

			cboBudgetCodes.SelectedIndex = 0
			cboIncomeSource.SelectedIndex = 0
			cboIncomeType.SelectedIndex = 0
		Catch ex As Exception
			Exc = ex.Message
		End Try

		If Exc.Length > 0 Then
			LogError(New StackTrace, Me.Name, Exc, "")
			MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If
	End Sub
	''' <summary>
	''' Removes an item by ID from either the income-source or the income-type combo, together with
	''' its table row; any other combo is ignored.
	''' </summary>
	Public Sub RemoveComboItem(ByVal CBO As System.Windows.Forms.ComboBox, ByVal ItemID As Integer)
		Dim R() As DataRow
		Dim Item As cComboItem

		R = Nothing
		Item = Nothing

		Exc = ""
		Try
			' The target is identified by control name, so CBO must be one of the two combos on
			' this form.
			If CBO.Name.Equals(cboIncomeSource.Name) Then

				For Each it As cComboItem In cboIncomeSource.Items
					If it.ID = ItemID Then
						Item = it
						Exit For
					End If
				Next
				If Not Item Is Nothing Then
					cboIncomeSource.Items.Remove(Item)
					R = tblIncomeSources.Select("ID=" & ItemID)
					' If no table row has that ID, only the combo item is removed.
					If R.Length > 0 Then tblIncomeSources.Rows.Remove(R(0))
				End If
				' The selection falls back to the blank item even when no item matched ItemID.
				cboIncomeSource.SelectedIndex = 0
			ElseIf CBO.Name.Equals(cboIncomeType.Name) Then

				For Each it As cComboItem In cboIncomeType.Items
					If it.ID = ItemID Then
						Item = it
						Exit For
					End If
				Next
				If Not Item Is Nothing Then
					cboIncomeType.Items.Remove(Item)
					R = tblIncomeTypes.Select("ID=" & ItemID)
					If R.Length > 0 Then tblIncomeTypes.Rows.Remove(R(0))
				End If
				cboIncomeType.SelectedIndex = 0
			End If
		Catch ex As Exception
			Exc = ex.Message
		End Try

		If Exc.Length > 0 Then
			LogError(New StackTrace, Me.Name, Exc, "")
			MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If
	End Sub
	''' <summary>
	''' Adds or renames an income source, or renames an income type, then rebuilds the combo from
	''' its table and restores the user's selection.
	''' </summary>
	Public Sub SetComboItem(ByVal CBO As System.Windows.Forms.ComboBox, ByVal ItemText As String, ByVal ItemID As Integer, ByVal IsNewItem As Boolean)
		Dim Row() As DataRow
		Dim R As DataRow
		Dim Item As cComboItem
		Dim LastItemID As Integer

		Row = Nothing
		R = Nothing
		Item = Nothing
		LastItemID = 0
		Exc = ""
		Try
			If CBO.Name.Equals(cboIncomeSource.Name) Then
				If IsNewItem Then
					' For a new item LastItemID holds the selected item's ID, and the selection is
					' restored by matching that ID after the rebuild.
					LastItemID = DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID
					R = tblIncomeSources.NewRow
					R("ID") = ItemID
					R("Title") = ItemText
					tblIncomeSources.Rows.Add(R)

					cboIncomeSource.Items.Clear()
					cboIncomeSource.Items.Add(New cComboItem("", 0))
					For Each R In tblIncomeSources.Rows
						cboIncomeSource.Items.Add(New cComboItem(R))
					Next
					For Each it As cComboItem In cboIncomeSource.Items
						If it.ID = LastItemID Then
							cboIncomeSource.SelectedItem = it
							Exit For
						End If
					Next
				Else
					For Each it As cComboItem In cboIncomeSource.Items
						If it.ID = ItemID Then
							Item = it
							Exit For
						End If
					Next
					If Not Item Is Nothing Then
						' In a rename LastItemID holds an index instead; the rebuild keeps table
						' order, so the same index selects the same entry.
						LastItemID = cboIncomeSource.SelectedIndex
						Row = tblIncomeSources.Select("ID=" & ItemID)
						If Row.Length > 0 Then
							Row(0)("Title") = ItemText
							cboIncomeSource.Items.Clear()
							cboIncomeSource.Items.Add(New cComboItem("", 0))
							For Each R In tblIncomeSources.Rows
								cboIncomeSource.Items.Add(New cComboItem(R))
							Next
							cboIncomeSource.SelectedIndex = LastItemID
						End If
					End If
				End If
			ElseIf CBO.Name.Equals(cboIncomeType.Name) Then
				' For income types IsNewItem is not consulted: the item is looked up by ID and
				' only its title changes.
				For Each it As cComboItem In cboIncomeType.Items
					If it.ID = ItemID Then
						Item = it
						Exit For
					End If
				Next
				If Not Item Is Nothing Then
					LastItemID = cboIncomeType.SelectedIndex
					Row = tblIncomeTypes.Select("ID=" & ItemID)
					If Row.Length > 0 Then
						Row(0)("Title") = ItemText
						' The type combo is rebuilt only when a budget code with ID > 0 is
						' selected; otherwise only the table title changes and the combo keeps the
						' old text.
						If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
							'Σε αυτή την περίπτωση θα συμπληρώσουμε μόνο τα είδη που ανήκουν στον συγκεκριμένο κωδικό προϋπολογισμού
							cboIncomeType.Items.Clear()
							cboIncomeType.Items.Add(New cComboItem("", 0))
							For Each R In tblIncomeTypes.Select("idDrawingBudget=" & DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID)
								Item = New cComboItem(R)
								' An item shows the person list when a member or friend id is
								' required, and the customer list when a supplier id is required.
								Item.ShowList = R("ReqMemberID") Or R("ReqFriendID")
								Item.ShowCustomer = R("ReqSupplierID")
								' When a type requires both a member and a friend id, the Members
								' list type wins.
								If R("ReqMemberID") Then
									Item.ListType = cComboItem.ListTypes.Members
								ElseIf R("ReqFriendID") Then
									Item.ListType = cComboItem.ListTypes.Friends
								Else
									Item.ListType = cComboItem.ListTypes.None
								End If
								cboIncomeType.Items.Add(Item)
							Next
							' Restoring by index assumes the filtered list has the same order as
							' before the rename.
							cboIncomeType.SelectedIndex = LastItemID
						End If
					End If
				End If
			End If
		Catch ex As Exception
			Exc = ex.Message
		End Try

		If Exc.Length > 0 Then
			LogError(New StackTrace, Me.Name, Exc, "")
			MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If
	End Sub
End Class
