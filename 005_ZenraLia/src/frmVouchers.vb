''' <summary>
''' MDI child form that searches, lists, edits, cancels, deletes, prints and exports income and
''' payment vouchers of the current budget. Init lays out the search panel and fills the lookup
''' combos through two stored procedures. The search button runs SearchVouchers, which asks SQL, and
''' through it Criteria, for a query built from the filter controls, fills dsGen and hands the table
''' to BuildGrid. Other forms push results back through the public members: SetSupplier and
''' SetMember feed the filters, while UpdateVoucher, SetVouchersAsCancelled and RemoveVouchers patch
''' grid rows in place. SelVoucher, kept current by the grid's SelectionChanged handler, is the row
''' every context-menu action works on.
''' </summary>
Public Class frmVouchers

    ''' <summary>
    ''' Reused by every Criteria call and emptied at its start. Its current length is what decides
    ''' whether the next condition is appended bare or with a leading " AND ".
    ''' </summary>
    Private StrCriteria As System.Text.StringBuilder
    ''' <summary>
    ''' Table returned by the last successful SearchVouchers run and bound to the grid; ExportData
    ''' writes this table out.
    ''' </summary>
    Private Vouchers As DataTable
    ''' <summary>
    ''' Row the context-menu actions work on. It is set from the first selected row in
    ''' grdVouchers_SelectionChanged, and set to Nothing when nothing is selected or after
    ''' DoDeleteVoucher removes its row.
    ''' </summary>
    Private SelVoucher As DataGridViewRow
    ''' <summary>
    ''' Supplier filter for payment searches; Nothing means all suppliers. Criteria uses its Tag as
    ''' the supplier id, and SetSupplier reads sub-items 1 and 2 for the label.
    ''' </summary>
    Private Supplier As ListViewItem
    ''' <summary>
    ''' Person filter for income searches. Together with mIndexPurpose it decides whether
    ''' Member.IdMember is matched against idMember or idFriend. It is dropped whenever the income
    ''' type changes or ClearFields runs.
    ''' </summary>
    Private Member As cMember
    ''' <summary>
    ''' Heights of pnlTop with the criteria hidden or shown. lnkSearchForm toggles between them by
    ''' comparing the current height with the closed value; only the open height is scaled by
    ''' DPIFactor.
    ''' </summary>
    Private SearchPanelClosed As Object
    Private SearchPanelOpen As Object
    Private mIndexPurpose As IndexPurposes
    ''' <summary>
    ''' Lookup tables loaded by PopulateCombos. tblIncomeTypes is re-filtered later by budget code
    ''' in cboIncomeCodes_SelectedIndexChanged, and the cumulator tables supply the parent titles
    ''' shown in the code labels.
    ''' </summary>
    Private tblOutcomeTypes As DataTable
    Private tblInvoiceTypes As DataTable
    Private tblCumulatorsOut As DataTable
    Private tblCumulatorsIn As DataTable
    Private tblIncomeTypes As DataTable
    Private tblIncomeSources As DataTable
    Private tblCodesOut As DataTable
    Private tblCodesIn As DataTable
    ''' <summary>
    ''' Target path picked in the save dialog and read by ExportData.
    ''' </summary>
    Private ExportFile As String
    ''' <summary>
    ''' True while SearchVouchers rebinds and rebuilds the grid. Without it, the DisplayIndex
    ''' changes that BuildGrid makes would be saved back as if the user had dragged the columns.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column order, as rows with FieldName and INDX, reloaded through LoadColumnOrder every
    ''' time SQL builds a query. When it is Nothing, BuildGrid falls back to the natural column
    ''' order.
    ''' </summary>
    Private DVColumns As DataView

    ''' <summary>
    ''' Tells Criteria which person column the selected Member filters: Members uses idMember and
    ''' Friends uses idFriend.
    ''' </summary>
    Public Enum IndexPurposes
        Members = 0
        Friends = 1
    End Enum

    ''' <summary>
    ''' Each time the window becomes active it is stored in ActivatedForm and ButtonStates is called
    ''' again.
    ''' </summary>
    Private Sub frmVouchers_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Closing is refused while the exporter is still processing, so the export it started is not
    ''' cut off. An idle exporter is closed together with this form.
    ''' </summary>
    Private Sub frmVouchers_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If fExporter IsNot Nothing Then
            If fExporter.IsProcessing Then
                e.Cancel = True
                Exit Sub
            Else
                fExporter.Close()
            End If
        End If

        ' Undoes what Load set up: the form is deregistered, the main menu entry is enabled again
        ' and the global reference is cleared, so the next menu click builds a new instance.
        RemoveForm("fVouchers")
        Deactivating()
        fMain.mnuVouchers.Enabled = True
        fVouchers = Nothing
    End Sub

    ''' <summary>
    ''' Registers the form as an MDI child of fMain under the key "fVouchers" and disables the menu
    ''' entry, so the menu cannot open a second instance while this one is open.
    ''' </summary>
    Private Sub frmVouchers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ευρετήριο ενταλμάτων"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fVouchers")
        fMain.mnuVouchers.Enabled = False
        Init()
    End Sub

    ''' <summary>
    ''' The order of steps matters here. The layout is fixed first, then cboCancelled is filled,
    ''' then PopulateCombos runs, and ClearFields comes last because it selects index 0 in every
    ''' combo.
    ''' </summary>
    Private Sub Init()

        ' The panels are moved in a set order. pnlPeriod takes pnlOutcome's original top before
        ' pnlOutcome moves up to pnlIncome's top, so the two type panels overlap and SwitchPanels
        ' shows only one of them. The amount row and the button row then stack 32 scaled pixels
        ' apart below them.
        SearchPanelClosed = 25
        SearchPanelOpen = CInt(250 * DPIFactor)
        pnlPeriod.Top = pnlOutcome.Top
        pnlAmount.Top = pnlPeriod.Top + (32 * DPIFactor)
        pnlOutcome.Top = pnlIncome.Top
        btnSearch.Top = pnlAmount.Top + (32 * DPIFactor)
        btnClear.Top = btnSearch.Top
        cboCancelled.Top = btnSearch.Top
        lblVoucherType.Top = btnSearch.Top
        rdoIncome.Top = btnSearch.Top
        rdoOutcome.Top = btnSearch.Top
        pnlTop.Height = SearchPanelOpen
        lnkSearchForm.Text = "Κριτήρα αναζήτησης ενταλμάτων (κάντε κλικ για απόκρυψη)"

        ' The builder is created once here and reused by every Criteria call.
        StrCriteria = New System.Text.StringBuilder

        ' The IDs 0, 1 and 2 are what Criteria tests: 1 adds isCancelled = 0, 2 adds isCancelled =
        ' 1, and 0 adds nothing.
        cboCancelled.Items.Add(New cComboItem("Όλα τα εντάλματα", 0))
        cboCancelled.Items.Add(New cComboItem("Μόνο τα μη ακυρωμένα", 1))
        cboCancelled.Items.Add(New cComboItem("Μόνο τα ακυρωμένα", 2))
        cboCancelled.SelectedIndex = 0

        grdVouchers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdVouchers.AllowUserToOrderColumns = True

        ' PopulateCombos must run before ClearFields, because ClearFields sets SelectedIndex = 0
        ' on every lookup combo and that index exists only once the blank first item has been
        ' added.
        SwitchPanels()
        PopulateCombos()
        ClearFields()

    End Sub

    Private Sub PopulateCombos()

        Dim dr As DataRow = Nothing
        Dim LST As cComboItem = Nothing
        Dim CumRS() As DataRow = Nothing

        'Προσθήκη παραμέτρου στη διαδικασία
        Dim PAR As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        ' Exc collects the error message. It is reset here so that the check after Finally reacts
        ' only to a failure in this call.
        Exc = ""

        Try
            'καθαρισμός ComboBoxes
            cboOutcomeType.Items.Clear()
            cboOutcomeCodes.Items.Clear()
            cboIncomeCodes.Items.Clear()
            cboIncomeSource.Items.Clear()
            cboIncomeTypes.Items.Clear()
            cboOutcomeCodes.Text = ""
            cboIncomeCodes.Text = ""
            cboIncomeSource.Text = ""
            cboOutcomeType.Text = ""
            cboIncomeTypes.Text = ""

            'δημιουργία κενής θέσης
            cboOutcomeCodes.Items.Add(New cComboItem("", 0))
            ' Each lookup combo gets a blank item with ID 0 at index 0. Criteria treats
            ' SelectedIndex 0 as "no filter", and ClearFields selects it, so this item must stay
            ' first.
            cboIncomeCodes.Items.Add(New cComboItem("", 0))
            cboIncomeSource.Items.Add(New cComboItem("", 0))
            cboOutcomeType.Items.Add(New cComboItem("", 0))
            cboIncomeTypes.Items.Add(New cComboItem("", 0))

            ' ClearDataset is called before each Fill into dsGen; each procedure's result sets are
            ' then taken from dsGen by position.
            ClearDataset() 'εκκαθάρισης των πινάκων
            PAR.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(PAR)    'Προσθήκη παραμέτρου στη διαδικασία
            cmdSP.CommandText = "usp_GetOutcomeLookups"
            adGen.SelectCommand = cmdSP
            ' The connection is opened once and stays open for both fills; Finally closes it
            ' whether or not a fill failed.
            Conn.Open()
            adGen.Fill(dsGen)

            ' Result sets are named by position, so the order in which the procedure returns them
            ' decides which table each name points to.
            dsGen.Tables(0).TableName = "codesout"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cumsout"

            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")
            tblCumulatorsOut = dsGen.Tables("cumsout")
            tblCodesOut = dsGen.Tables("codesout")

            For Each dr In tblOutcomeTypes.Rows
                LST = New cComboItem(dr)
                cboOutcomeType.Items.Add(LST)
            Next

            For Each dr In tblCodesOut.Rows
                LST = New cComboItem
                LST.ID = dr!idDrawingBudget
                LST.Amount = dr!ForecastRest
                ' When CumulateTo matches a cumulator row, the label includes the parent title.
                ' For example, code 61 with parent title A and own title B gives "61: A \ B"; with
                ' no match it is just "61: B".
                CumRS = tblCumulatorsOut.Select("idDrawingBudget=" & dr!CumulateTo)
                If CumRS.Length > 0 Then
                    LST.Text = dr!BudgetCode & ": " & CumRS(0)!Title & " \ " & dr!Title
                Else
                    LST.Text = dr!BudgetCode & ": " & dr!Title
                End If
                cboOutcomeCodes.Items.Add(LST)
            Next

            'τώρα τα lookups για τα έσοδα
            ClearDataset() 'εκκαθάρισης των πινάκων
            ' The second procedure reuses the connection opened above and the @idBudget parameter
            ' still attached to cmdSP.
            cmdSP.CommandText = "usp_GetIncomeLookupsNew"
            adGen.Fill(dsGen)

            dsGen.Tables(0).TableName = "codesin"
            dsGen.Tables(1).TableName = "cumsin"
            dsGen.Tables(2).TableName = "incometypes"
            dsGen.Tables(3).TableName = "incomesources"

            tblCodesIn = dsGen.Tables("codesin")
            tblCumulatorsIn = dsGen.Tables("cumsin")
            tblIncomeTypes = dsGen.Tables("incometypes")
            tblIncomeSources = dsGen.Tables("incomesources")

            For Each dr In tblCodesIn.Rows
                LST = New cComboItem
                LST.ID = dr!idDrawingBudget
                LST.Tag = dr!idDrawingBudget
                ' For code items, ShowCustomer comes from UsedInSums. For the income type items
                ' below it comes from ReqSupplierID instead.
                LST.ShowCustomer = dr!UsedInSums
                CumRS = tblCumulatorsIn.Select("idDrawingBudget=" & dr!CumulateTo)
                If CumRS.Length > 0 Then
                    LST.Text = dr!BudgetCode & ": " & CumRS(0)!Title & " \ " & dr!Title
                Else
                    LST.Text = dr!BudgetCode & ": " & dr!Title
                End If
                cboIncomeCodes.Items.Add(LST)
            Next

            For Each dr In tblIncomeTypes.Rows
                LST = New cComboItem(dr)
                LST.Tag = dr!idDrawingBudget
                LST.ShowCustomer = dr!ReqSupplierID
                ' ShowList is set when the type needs a member or a friend. ReqMemberID is tested
                ' first, so a type flagged for both is treated as a member type.
                LST.ShowList = dr!ReqMemberID Or dr!ReqFriendID
                If dr!ReqMemberID Then
                    LST.ListType = cComboItem.ListTypes.Members
                ElseIf dr!ReqFriendID Then
                    LST.ListType = cComboItem.ListTypes.Friends
                Else
                    LST.ListType = cComboItem.ListTypes.None
                End If
                cboIncomeTypes.Items.Add(LST)
            Next

            For Each dr In tblIncomeSources.Rows
                LST = New cComboItem(dr)
                cboIncomeSource.Items.Add(LST)
            Next

            ' The person picker stays disabled until cboIncomeTypes_SelectedIndexChanged finds a
            ' type that needs a member or a friend.
            btnMember.Enabled = False
            cboIncomeSource.SelectedIndex = 0
            ' Selecting index 0 here raises cboIncomeCodes_SelectedIndexChanged, which rebuilds
            ' cboIncomeTypes from tblIncomeTypes. That is why tblIncomeTypes must already be
            ' assigned above.
            cboIncomeCodes.SelectedIndex = 0
            cboOutcomeCodes.SelectedIndex = 0
            cboOutcomeType.SelectedIndex = 0
            cboIncomeTypes.SelectedIndex = 0

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Clearing the parameters here keeps @idBudget from staying attached to cmdSP for its
            ' next user.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Only the panel for the chosen voucher kind is visible. Criteria reads only the controls of
    ''' the checked kind, so values left in the hidden panel have no effect.
    ''' </summary>
    Private Sub SwitchPanels()
        If rdoIncome.Checked Then
            pnlIncome.Visible = True
            pnlOutcome.Visible = False
        Else
            pnlIncome.Visible = False
            pnlOutcome.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the checked kind's filters plus the shared cancelled and amount
    ''' filters, and always ends with the current budget id. For example, income code ID 12 with
    ''' "only non-cancelled" gives "WHERE BDR.idDrawingBudget = 12 AND isCancelled = 0  AND
    ''' idBudget=" followed by the budget id.
    ''' </summary>
    Private Function Criteria() As String

        Dim StrAmFr As String = ""
        Dim StrAmTo As String = ""

        'εφόσον υπάρχει καθορισμός ποσών ελέγχεται το format αριθμού
        Dim NFI As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        ' The builder is emptied before use, because its length is what decides whether later
        ' conditions get an AND prefix.
        StrCriteria.Remove(0, StrCriteria.Length) 'καθάρισμα string

        If rdoIncome.Checked Then
            'έσοδα
            If cboIncomeCodes.SelectedIndex > 0 Then
                ' Index 0 is the blank item, so only a real selection adds a condition.
                StrCriteria.Append("BDR.idDrawingBudget = " & DirectCast(cboIncomeCodes.SelectedItem, cComboItem).ID)
            End If
            If cboIncomeTypes.SelectedIndex > 0 Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("idIncomeType = " & DirectCast(cboIncomeTypes.SelectedItem, cComboItem).ID)
                Else
                    StrCriteria.Append(" AND idIncomeType = " & DirectCast(cboIncomeTypes.SelectedItem, cComboItem).ID)
                End If
            End If
            If cboIncomeSource.SelectedIndex > 0 Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("idIncomeSource = " & DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID)
                Else
                    StrCriteria.Append(" AND idIncomeSource = " & DirectCast(cboIncomeSource.SelectedItem, cComboItem).ID)
                End If
            End If
            ' When ticked, only income vouchers with an idReceipt greater than 0 are kept.
            If chkOnlyReceipts.Checked Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("idReceipt > 0 ")
                Else
                    StrCriteria.Append(" AND idReceipt > 0 ")
                End If
            End If
            ' Both branches use Member.IdMember as the value. Only the column differs, chosen by
            ' the mIndexPurpose that SetMember stored.
            If Member IsNot Nothing Then
                If mIndexPurpose = IndexPurposes.Members Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append("idMember = " & Member.IdMember)
                    Else
                        StrCriteria.Append(" AND idMember = " & Member.IdMember)
                    End If
                Else
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append("idFriend = " & Member.IdMember)
                    Else
                        StrCriteria.Append(" AND idFriend = " & Member.IdMember)
                    End If
                End If
            End If
            If DateFrom.Checked Then
                If StrCriteria.Length = 0 Then
                    ' DATEDIFF counts in whole days and ignores the time part, so the voucher date
                    ' must fall on or after the DateFrom day. A date control counts only when its
                    ' check box is ticked.
                    StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateIncome)>=0")
                Else
                    StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateIncome)>=0")
                End If
            End If
            If DateTo.Checked Then
                If StrCriteria.Length = 0 Then
                    ' This mirrors the from-date test: the voucher date must fall on or before the
                    ' DateTo day.
                    StrCriteria.Append("DATEDIFF(DAY,DateIncome,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
                Else
                    StrCriteria.Append(" AND DATEDIFF(DAY,DateIncome,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
                End If
            End If
        Else 'Αν rdoOutcome.Checked θα ισχύσει ότι και αν δεν ισχύει το rdoIncome.Checked
            ' In the payment branch the supplier is tested first, so it can be appended without an
            ' AND prefix.
            If Supplier IsNot Nothing Then
                StrCriteria.Append("SUP.idSupplier = " & Supplier.Tag)
            End If
            If cboOutcomeCodes.SelectedIndex > 0 Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("OUTC.idDrawingBudget = " & DirectCast(cboOutcomeCodes.SelectedItem, cComboItem).ID)
                Else
                    StrCriteria.Append(" AND OUTC.idDrawingBudget = " & DirectCast(cboOutcomeCodes.SelectedItem, cComboItem).ID)
                End If
            End If
            If cboOutcomeType.SelectedIndex > 0 Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("idOutcomeType = " & DirectCast(cboOutcomeType.SelectedItem, cComboItem).ID)
                Else
                    StrCriteria.Append(" AND idOutcomeType = " & DirectCast(cboOutcomeType.SelectedItem, cComboItem).ID)
                End If
            End If

            ' Receipt bounds are compared as text, so the order is by characters; for example,
            ' '100' sorts before '99'. Single quotes are doubled so the typed text stays inside
            ' the SQL literal.
            If Trim(txtReceiptFrom.Text).Length > 0 Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("Receipt >= '" & Trim(txtReceiptFrom.Text).Replace("'", "''") & "'")
                Else
                    StrCriteria.Append(" AND Receipt >= '" & Trim(txtReceiptFrom.Text).Replace("'", "''") & "'")
                End If
            End If

            If Trim(txtReceiptTo.Text).Length > 0 Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("Receipt <= '" & Trim(txtReceiptTo.Text).Replace("'", "''") & "'")
                Else
                    StrCriteria.Append(" AND Receipt <= '" & Trim(txtReceiptTo.Text).Replace("'", "''") & "'")
                End If
            End If

            If DateFrom.Checked Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateOutcome)>=0")
                Else
                    StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateOutcome)>=0")
                End If
            End If
            If DateTo.Checked Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("DATEDIFF(DAY,DateOutcome,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
                Else
                    StrCriteria.Append(" AND DATEDIFF(DAY,DateOutcome,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
                End If
            End If
        End If

        ' The cancelled filter applies to both kinds: ID 1 keeps only non-cancelled vouchers and
        ' ID 2 only cancelled ones.
        If cboCancelled.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                If DirectCast(cboCancelled.SelectedItem, cComboItem).ID = 1 Then
                    StrCriteria.Append("isCancelled = 0 ")
                ElseIf DirectCast(cboCancelled.SelectedItem, cComboItem).ID = 2 Then
                    StrCriteria.Append("isCancelled = 1 ")
                End If
            Else
                If DirectCast(cboCancelled.SelectedItem, cComboItem).ID = 1 Then
                    StrCriteria.Append(" AND isCancelled = 0 ")
                ElseIf DirectCast(cboCancelled.SelectedItem, cComboItem).ID = 2 Then
                    StrCriteria.Append(" AND isCancelled = 1 ")
                End If
            End If
        End If

        ' The amount is turned into a dot-decimal literal. With a comma culture, "1.234,56"
        ' becomes 1234.56, ToString gives "1234,56", the dot removal changes nothing and the comma
        ' becomes a dot, so "1234.56" is appended. With a dot culture, only commas are removed.
        ' With any other separator StrAmFr stays empty.
        If Trim(txtAmountFrom.Text).Length > 0 Then
            If NFI = "," Then
                StrAmFr = CDec(txtAmountFrom.Text).ToString.Replace(".", "")
                StrAmFr = StrAmFr.Replace(",", ".")
            ElseIf NFI = "." Then
                StrAmFr = CDec(txtAmountFrom.Text).ToString.Replace(",", "")
            End If
            ' For payments the bound is tested against Amount minus tax and stamp. For incomes it
            ' is tested against Amount itself.
            If rdoOutcome.Checked Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("(Amount-(TaxAmount+StampAmount)) >= " + StrAmFr)
                Else
                    StrCriteria.Append(" AND (Amount-(TaxAmount+StampAmount)) >= " + StrAmFr)
                End If
            Else
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("Amount >= " + StrAmFr)
                Else
                    StrCriteria.Append(" AND Amount >= " + StrAmFr)
                End If
            End If
        End If

        ' The upper bound uses the same conversion and the same column choice as the lower bound.
        If Trim(txtAmountTo.Text).Length > 0 Then
            If NFI = "," Then
                StrAmTo = CDec(txtAmountTo.Text).ToString.Replace(".", "")
                StrAmTo = StrAmTo.Replace(",", ".")
            ElseIf NFI = "." Then
                StrAmTo = CDec(txtAmountTo.Text).ToString.Replace(",", "")
            End If
            If rdoOutcome.Checked Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("(Amount-(TaxAmount+StampAmount)) <= " + StrAmTo)
                Else
                    StrCriteria.Append(" AND (Amount-(TaxAmount+StampAmount)) <= " + StrAmTo)
                End If
            Else
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("Amount <= " + StrAmTo)
                Else
                    StrCriteria.Append(" AND Amount <= " + StrAmTo)
                End If
            End If

        End If
        ' Any collected condition is joined with the budget filter. With no conditions only the
        ' budget filter is returned, so a search built here always stays within the current
        ' budget.
        If StrCriteria.Length > 1 Then
            Return "WHERE " & StrCriteria.ToString & " AND idBudget=" & Organization.Budget.IdBudget
        Else
            Return "WHERE idBudget=" & Organization.Budget.IdBudget
        End If

    End Function

    ''' <summary>
    ''' Returns the full SELECT for one voucher kind, newest id first. With Where empty it uses
    ''' Criteria, budget filter included. A caller's Where replaces Criteria completely: it must
    ''' carry its own WHERE keyword, and no budget filter is added. The text is built in the shared
    ''' STRGen builder, which is emptied first.
    ''' </summary>
    Public Function SQL(ByVal IsOutcome As Boolean, _
                        Optional ByVal Where As String = "") As String

        'το parameter Where αφορά κατα κανόνα σε ερώτημα περί ενός συγκεκριμένου εντάλματος
        'στο οποίο γίνεται η κατάλληλη αλλαγή στο WHERE

        STRGen.Remove(0, STRGen.Length)

        If IsOutcome Then
            ' The constant isOutcome column (1 here, 0 in the income query) is what the rest of
            ' the form tests on each grid row to tell the two kinds apart.
            STRGen.Append("SELECT (1) AS isOutcome,idOutcome,DateOutcome,Receipt,INV.Title AS InvoiceType,")
            ' When the payment is tied to a bill (idBill not 0), the Amount column shows the
            ' bill's amount instead of the payment's own.
            STRGen.Append("(CASE WHEN idBill = 0 THEN Amount")
            STRGen.Append(" ELSE (SELECT Amount FROM tblBills WHERE idBill=OUTC.idBill)")
            STRGen.Append(" END) AS Amount,")
            ' OutcomeAmount is the payment's stored Amount less every deduction column. The
            ' payment totals add up this column, not Amount.
            STRGen.Append("(Amount-(TaxAmount+StampAmount+MTPYAmount+MTPYStampAmount+MTPYOGAAmount+IKAEmployeeAmount)) AS OutcomeAmount,")
            STRGen.Append("SUP.Title AS Supplier,OT.Title AS OutcomeType,BudgetCode,")
            STRGen.Append("idAPD,(SELECT DateAPD FROM tblAPDs WHERE idAPD=OUTC.idAPD) AS DateAPD,isCancelled ")
            STRGen.Append("FROM tblOutcomes AS OUTC ")
            STRGen.Append("INNER JOIN tblBudgetDrawing AS BDR ")
            STRGen.Append(" ON OUTC.idDrawingBudget=BDR.idDrawingBudget ")
            STRGen.Append(" INNER JOIN LookupOutcomeTypes AS OT ")
            STRGen.Append(" ON OUTC.idOutcomeType=OT.ID ")
            STRGen.Append(" INNER JOIN LookupInvoiceTypes AS INV ")
            STRGen.Append(" ON OUTC.idInvoiceType=INV.ID ")
            STRGen.Append(" INNER JOIN LookupSuppliers AS SUP ")
            STRGen.Append(" ON OUTC.idSupplier=SUP.idSupplier ")

            If Where.Length = 0 Then
                STRGen.Append(Criteria)
            Else
                STRGen.Append(Where)
            End If

            STRGen.Append(" ORDER BY idOutcome DESC")
        Else
            ' The income query has no supplier join: Customer and IncomeSource come from
            ' sub-selects, so vouchers without a supplier or source still appear.
            STRGen.Append("SELECT (0) AS isOutcome,idIncome,idReceipt,DateIncome,BudgetCode,Comments,")
            STRGen.Append("ITP.Title AS IncomeType,")
            STRGen.Append("Member(INC.idMember) AS Member,Friend(INC.idFriend) AS Friend,")
            ' Customer is an empty string when idSupplier is 0, and otherwise the supplier title
            ' followed by its AFM in brackets. IncomeSource below works the same way on
            ' idIncomeSource.
            STRGen.Append("CASE idSupplier ")
            STRGen.Append("WHEN 0 THEN '' ")
            STRGen.Append("ELSE (SELECT Title+' ['+AFM+']' FROM LookupSuppliers WHERE idSupplier=INC.idSupplier) ")
            STRGen.Append("END AS Customer,Receipt,")
            STRGen.Append("CASE idIncomeSource ")
            STRGen.Append("WHEN 0 THEN '' ")
            STRGen.Append("ELSE (SELECT Title FROM LookupIncomeSources WHERE ID=INC.idIncomeSource) ")
            STRGen.Append("END AS IncomeSource,Amount,isCancelled ")
            STRGen.Append("FROM tblIncomes AS INC ")
            STRGen.Append("INNER JOIN tblBudgetDrawing AS BDR ")
            STRGen.Append("ON INC.idDrawingBudget=BDR.idDrawingBudget ")
            STRGen.Append("INNER JOIN LookupIncomeTypes AS ITP ")
            STRGen.Append("ON INC.idIncomeType=ITP.ID ")

            If Where.Length = 0 Then
                STRGen.Append(Criteria)
            Else
                STRGen.Append(Where)
            End If

            STRGen.Append(" ORDER BY idIncome DESC ")

        End If

        ' Every query build also reloads the saved column order. The set is chosen by rdoOutcome,
        ' not by IsOutcome, and BuildGrid applies it.
        Call LoadColumnOrder()

        Return STRGen.ToString

    End Function

    ''' <summary>
    ''' Runs the query for the checked kind, binds the result to grdVouchers and keeps it in
    ''' Vouchers. BuildGrid runs only when the fill succeeded, since it looks up the query's columns
    ''' by name.
    ''' </summary>
    Private Sub SearchVouchers()

        Exc = ""

        Try
            ' isPopulating stays True through BuildGrid, so the column reordering done there does
            ' not reach SaveColumnOrder.
            isPopulating = True
            ClearDataset() 'εκκαθάρισης των πινάκων
            If rdoIncome.Checked Then
                cmdTXT.CommandText = SQL(False)
            Else
                cmdTXT.CommandText = SQL(True)
            End If
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "vouchers")
            grdVouchers.DataSource = dsGen.Tables("vouchers")
            Vouchers = dsGen.Tables("vouchers")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' On failure the grid keeps whatever it was bound to before, and the count label is
            ' not updated.
            BuildGrid()
        End If

        isPopulating = False

    End Sub

    ''' <summary>
    ''' Reloads the voucher with the given idAPD and copies its changed fields into the matching
    ''' grid row, then recomputes the total. The row is patched only when the query returns exactly
    ''' one voucher, and only the first grid row with that idAPD is touched. The count and total
    ''' label are refreshed in every case. The kind is taken from the radio buttons, so the grid
    ''' must still show the kind being refreshed.
    ''' </summary>
    Public Sub UpdateVoucher(ByVal IdAPD As Integer)

        Dim dr As DataRow = Nothing
        Dim DGR As DataGridViewRow = Nothing
        Dim Total As Decimal = 0

        Exc = ""

        Try
            ClearDataset() 'εκκαθάρισης των πινάκων
            If rdoOutcome.Checked Then
                cmdTXT.CommandText = SQL(True, " WHERE idAPD = " & IdAPD)
            Else
                cmdTXT.CommandText = SQL(False, " WHERE idAPD = " & IdAPD)
            End If
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "voucher")
            ' Zero or several results leave every row untouched.
            If dsGen.Tables("voucher").Rows.Count = 1 Then
                dr = dsGen.Tables("voucher").Rows(0)
                For Each DGR In grdVouchers.Rows
                    ' Exit For below stops at the first grid row with this idAPD.
                    If DGR.Cells("idAPD").Value = IdAPD Then
                        If rdoOutcome.Checked Then
                            DGR.Cells("Supplier").Value = dr!Supplier
                            DGR.Cells("Amount").Value = CDec(dr!Amount)
                            DGR.Cells("OutcomeAmount").Value = dr!OutcomeAmount
                            DGR.Cells("InvoiceType").Value = dr!InvoiceType
                            DGR.Cells("OutcomeType").Value = dr!OutcomeType
                            DGR.Cells("BudgetCode").Value = dr!BudgetCode
                        Else
                            DGR.Cells("BudgetCode").Value = dr!BudgetCode
                            DGR.Cells("IncomeType").Value = dr!IncomeType
                            DGR.Cells("IncomeSource").Value = dr!IncomeSource
                            DGR.Cells("Amount").Value = dr!Amount
                        End If
                        Exit For
                    End If
                Next
            End If
            ' Totals add Amount for incomes and OutcomeAmount for payments, the same rule
            ' BuildGrid uses.
            If rdoIncome.Checked Then
                For Each DGR In grdVouchers.Rows
                    Total += DGR.Cells("Amount").Value
                Next
            Else
                For Each DGR In grdVouchers.Rows
                    Total += DGR.Cells("OutcomeAmount").Value
                Next
            End If
            lblVouchers.Text = "Εντάλματα: " & grdVouchers.Rows.Count & "          Τρέχον σύνολο: " & _
                                Total.ToString("C")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Finds the grid row of the given kind whose id equals the one in GridDataRow, reloads that
    ''' voucher by IdVoucher and copies the changed fields into it. If no row matches, nothing is
    ''' copied, but the count and total are still recomputed.
    ''' </summary>
    Public Sub UpdateVoucher(ByVal IsOutcome As Boolean, ByVal IdVoucher As Long, ByVal GridDataRow As DataRow)

        Dim dr As DataRow = Nothing
        Dim DGR As DataGridViewRow = Nothing
        Dim Total As Decimal = 0

        Exc = ""

        Try
            ' The scan does not stop at a match, so if two rows share the id, the last one is the
            ' row updated.
            For Each DGRB As DataGridViewRow In grdVouchers.Rows
                If IsOutcome Then
                    If DGRB.Cells("isOutcome").Value = 1 Then
                        If DGRB.Cells("idOutcome").Value = GridDataRow("idOutcome") Then
                            DGR = DGRB
                        End If
                    End If
                Else
                    If DGRB.Cells("isOutcome").Value = 0 Then
                        If DGRB.Cells("idIncome").Value = GridDataRow("idIncome") Then
                            DGR = DGRB
                        End If
                    End If
                End If
            Next

            ' The query reuses cmdTXT; the connection is opened just before the fill and closed in
            ' Finally.
            ClearDataset() 'εκκαθάρισης των πινάκων

            adGen.SelectCommand = cmdTXT

            If IsOutcome Then
                cmdTXT.CommandText = SQL(True, " WHERE idOutcome = " & IdVoucher)
            Else
                cmdTXT.CommandText = SQL(False, " WHERE idIncome = " & IdVoucher)
            End If
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "vouchers")

            ' The copy happens only for exactly one result and only when a matching grid row was
            ' found.
            If dsGen.Tables("vouchers").Rows.Count = 1 Then
                dr = dsGen.Tables("vouchers").Rows(0)
                If DGR IsNot Nothing Then
                    If IsOutcome Then
                        DGR.Cells("Receipt").Value = dr!Receipt
                        DGR.Cells("Amount").Value = dr!Amount
                        DGR.Cells("OutcomeAmount").Value = dr!OutcomeAmount
                        DGR.Cells("InvoiceType").Value = dr!InvoiceType
                        DGR.Cells("Supplier").Value = dr!Supplier
                        DGR.Cells("OutcomeType").Value = dr!OutcomeType
                        DGR.Cells("BudgetCode").Value = dr!BudgetCode
                        DGR.Cells("DateOutcome").Value = dr!DateOutcome
                    Else
                        DGR.Cells("BudgetCode").Value = dr!BudgetCode
                        DGR.Cells("IncomeType").Value = dr!IncomeType
                        DGR.Cells("Member").Value = dr!Member
                        DGR.Cells("IncomeSource").Value = dr!IncomeSource
                        DGR.Cells("Amount").Value = dr!Amount
                        DGR.Cells("DateIncome").Value = dr!DateIncome
                    End If
                End If
            End If

            If rdoIncome.Checked Then
                For Each DGRA In grdVouchers.Rows
                    Total += DGRA.Cells("Amount").Value
                Next
            Else
                For Each DGRB In grdVouchers.Rows
                    Total += DGRB.Cells("OutcomeAmount").Value
                Next
            End If
            lblVouchers.Text = "Εντάλματα: " & grdVouchers.Rows.Count & "          Τρέχον σύνολο: " & _
                                Total.ToString("C")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Hides helper columns and sets headers, widths and currency format for the bound kind. It
    ''' then locks every column as read-only, sorts by voucher id descending, sums the total and
    ''' restyles cancelled rows. Last, it restores the saved column order when one was loaded. It
    ''' expects the columns that SQL produces for the kind currently checked.
    ''' </summary>
    Private Sub BuildGrid()

        Dim C As DataGridViewColumn = Nothing
        Dim DGR As DataGridViewRow = Nothing
        Dim Total As Decimal = 0

        ' isOutcome and isCancelled stay in the data for the row logic, but are not shown.
        grdVouchers.Columns("isOutcome").Visible = False
        grdVouchers.Columns("isCancelled").Visible = False

        If rdoIncome.Checked Then
            grdVouchers.Columns("idReceipt").Visible = False

            grdVouchers.Columns("idIncome").HeaderText = "Ένταλμα"
            grdVouchers.Columns("DateIncome").HeaderText = "Ημερομηνία"
            grdVouchers.Columns("BudgetCode").HeaderText = "Κωδικός"
            grdVouchers.Columns("IncomeType").HeaderText = "Αιτιολογία"
            grdVouchers.Columns("Member").HeaderText = "Μέλος"
            grdVouchers.Columns("Friend").HeaderText = "Φίλος"
            grdVouchers.Columns("IncomeSource").HeaderText = "Πηγή εσόδου"
            grdVouchers.Columns("Amount").HeaderText = "Ποσό"
            grdVouchers.Columns("Comments").HeaderText = "Παρατηρήσεις"
            grdVouchers.Columns("Customer").HeaderText = "Πελάτης"
            grdVouchers.Columns("Receipt").HeaderText = "Παραστατικό"
            grdVouchers.Columns("Amount").DefaultCellStyle.Format = "C"
            grdVouchers.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            grdVouchers.Columns("idIncome").Width = 80
            grdVouchers.Columns("DateIncome").Width = 120
            grdVouchers.Columns("BudgetCode").Width = 80
            grdVouchers.Columns("IncomeType").Width = 120
            grdVouchers.Columns("Member").Width = 200
            grdVouchers.Columns("IncomeSource").Width = 120
            grdVouchers.Columns("Amount").Width = 80
            grdVouchers.Columns("Comments").Width = 120
            ' Sorting by id descending matches the ORDER BY in SQL, so the grid shows the newest
            ' voucher first.
            grdVouchers.Sort(grdVouchers.Columns("idIncome"), System.ComponentModel.ListSortDirection.Descending)
        Else
            grdVouchers.Columns("idOutcome").HeaderText = "Ένταλμα"
            grdVouchers.Columns("DateOutcome").HeaderText = "Ημερομηνία"
            grdVouchers.Columns("Receipt").HeaderText = "Παραστατικό"
            grdVouchers.Columns("Amount").HeaderText = "Ποσό παρ/κού"
            grdVouchers.Columns("OutcomeAmount").HeaderText = "Ποσό εντάλματος"
            grdVouchers.Columns("InvoiceType").HeaderText = "Είδος παραστ."
            grdVouchers.Columns("Supplier").HeaderText = "Προμηθευτής"
            grdVouchers.Columns("OutcomeType").HeaderText = "Αιτιολογία"
            grdVouchers.Columns("BudgetCode").HeaderText = "Κωδικός"
            grdVouchers.Columns("idAPD").HeaderText = "Απ. Δαπανών"
            grdVouchers.Columns("DateAPD").HeaderText = "Ημερ. Απ. Δαπανών"
            grdVouchers.Columns("idAPD").Width = 100
            grdVouchers.Columns("DateAPD").Width = 140
            grdVouchers.Columns("idOutcome").Width = 80
            grdVouchers.Columns("DateOutcome").Width = 120
            grdVouchers.Columns("Receipt").Width = 100
            grdVouchers.Columns("Amount").Width = 120
            grdVouchers.Columns("InvoiceType").Width = 120
            grdVouchers.Columns("Supplier").Width = 150
            grdVouchers.Columns("OutcomeType").Width = 120
            grdVouchers.Columns("BudgetCode").Width = 100
            grdVouchers.Columns("Amount").DefaultCellStyle.Format = "C"
            grdVouchers.Columns("OutcomeAmount").DefaultCellStyle.Format = "C"
            grdVouchers.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grdVouchers.Columns("OutcomeAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grdVouchers.Sort(grdVouchers.Columns("idOutcome"), System.ComponentModel.ListSortDirection.Descending)
        End If

        ' Every column is read-only, so edits go through the editing forms opened from mnuEdit.
        For Each C In grdVouchers.Columns
            C.ReadOnly = True
        Next

        For Each DGR In grdVouchers.Rows
            If rdoIncome.Checked Then
                Total += DGR.Cells("Amount").Value
            Else
                Total += DGR.Cells("OutcomeAmount").Value
            End If
            ' Cancelled rows stay in the list and in the total; they are only greyed and struck
            ' out.
            If DGR.Cells("isCancelled").Value Then
                DGR.DefaultCellStyle.ForeColor = Color.Gray
                DGR.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
            End If
        Next

        ' Only saved fields that exist as columns are placed, each with its stored INDX as
        ' DisplayIndex.
        If DVColumns IsNot Nothing Then 'εφόσον η οπτική στήλης διαθέτει στοιχεία τροποποιημένης σειράς
            'θέστε τις στήλες στην τροποποιημένη σειρά εμφάνισής τους
            For Each DRV As DataRowView In DVColumns
                If grdVouchers.Columns.Item(DRV!FieldName) IsNot Nothing Then
                    grdVouchers.Columns(DRV!FieldName.ToString).DisplayIndex = DRV!INDX
                End If
            Next
        Else
            ' Without a saved order, columns are numbered 0, 1, 2 and so on in collection order,
            ' which undoes any earlier drag.
            Dim X As Integer = 0
            For Each C In grdVouchers.Columns
                C.DisplayIndex = X
                X += 1
            Next
        End If

        ' No row is left selected, so SelVoucher is Nothing until the user picks a row.
        grdVouchers.ClearSelection()
        lblVouchers.Text = "Εντάλματα: " & grdVouchers.Rows.Count & "          Τρέχον σύνολο: " & _
                            Total.ToString("C")

    End Sub

    ''' <summary>
    ''' Resets every filter to "all": blank combo items, empty amount and receipt bounds, unticked
    ''' date boxes preset to the budget year's first and last day, and no supplier or member.
    ''' </summary>
    Private Sub ClearFields()

        txtAmountFrom.Text = ""
        txtAmountTo.Text = ""
        txtReceiptFrom.Text = ""
        txtReceiptTo.Text = ""
        cboIncomeSource.Text = ""
        cboIncomeCodes.Text = ""
        cboOutcomeType.Text = ""
        cboIncomeTypes.Text = ""
        chkOnlyReceipts.Checked = False
        cboOutcomeCodes.Text = ""
        ' The date values are set before the boxes are unticked, so ticking a box again starts
        ' from the year's bounds.
        DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        DateFrom.Checked = False
        DateTo.Checked = False
        cboIncomeSource.SelectedIndex = 0
        cboIncomeCodes.SelectedIndex = 0
        cboOutcomeCodes.SelectedIndex = 0
        cboOutcomeType.SelectedIndex = 0
        cboIncomeTypes.SelectedIndex = 0
        cboCancelled.SelectedIndex = 0
        Supplier = Nothing
        Member = Nothing
        lblSupplier.Text = "Όλοι οι προμηθευτές"
        lblMember.Text = ""
        lblMEM.Text = "Μέλος"

    End Sub

    ''' <summary>
    ''' Public entry through which a chosen supplier is set. The item's Tag becomes the supplier id
    ''' used by Criteria, and sub-items 1 and 2 fill the two label lines, so the item needs at least
    ''' three sub-items.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)

        Supplier = LST
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & vbNewLine
        lblSupplier.Text &= "Α.Φ.Μ.: " & Supplier.SubItems(2).Text

    End Sub

    ''' <summary>
    ''' Stores the chosen person and whether they are a member or a friend. The next search filters
    ''' by them until the income type changes or ClearFields runs.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember, ByVal IndexPurpose As frmVouchers.IndexPurposes)

        Member = LST
        mIndexPurpose = IndexPurpose
        lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & _
                         "   Όνομα πατέρα: " & Member.FatherName

    End Sub

    ''' <summary>
    ''' Marks income rows as cancelled in place when their idIncome appears exactly once in
    ''' CancelledVouchers, with the same grey strike-out style BuildGrid uses. Payment rows are
    ''' skipped. The total is not recomputed; as in BuildGrid, cancelled rows still count toward it.
    ''' </summary>
    Public Sub SetVouchersAsCancelled(ByVal CancelledVouchers As DataTable)

        Exc = ""

        Try
            If grdVouchers.Rows.Count > 0 Then
                For Each DGR As DataGridViewRow In grdVouchers.Rows
                    If DGR.Cells("isOutcome").Value = 0 Then
                        ' The Select filter is built from the row's idIncome; a count other than
                        ' exactly 1 leaves the row as it is.
                        If CancelledVouchers.Select("idIncome=" & DGR.Cells("idIncome").Value).Length = 1 Then
                            DGR.Cells("isCancelled").Value = True
                            DGR.DefaultCellStyle.ForeColor = Color.Gray
                            DGR.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the grid rows of the given income ids from the bound table and recomputes the count
    ''' and total. Ids with no matching row are skipped.
    ''' </summary>
    Public Sub RemoveVouchers(ByVal IDs As List(Of Integer))

        Dim dr As DataRow = Nothing
        Dim DR1 As DataRow = Nothing
        Dim DGR As DataGridViewRow = Nothing
        Dim Total As Decimal = 0

        Exc = ""

        Try
            If grdVouchers.Rows.Count > 0 Then
                DGR = grdVouchers.Rows(0)
                ' It acts only when the grid holds incomes, judged by the first row's isOutcome.
                If DGR.Cells("isOutcome").Value = 0 Then
                    For Each ID As Integer In IDs
                        For Each row1 As DataGridViewRow In grdVouchers.Rows
                            If row1.Cells("idIncome").Value = ID Then
                                ' Deleting the DataRowView removes the row from the bound table
                                ' and so from the grid. The inner loop exits right away because
                                ' the row collection has just changed, so only the first match per
                                ' id is removed.
                                CType(row1.DataBoundItem, DataRowView).Delete()
                                Exit For
                            End If
                        Next
                    Next

                    For Each row1 As DataGridViewRow In grdVouchers.Rows
                        If rdoIncome.Checked Then
                            Total += row1.Cells("Amount").Value
                        Else
                            Total += row1.Cells("OutcomeAmount").Value
                        End If
                    Next

                    lblVouchers.Text = "Εντάλματα: " & grdVouchers.Rows.Count & "          Τρέχον σύνολο: " & _
                                        Total.ToString("C")

                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Deletion is allowed only for the last voucher issued of its kind. The method counts vouchers
    ''' with a higher id and goes on only when the count is 0; for example, payment 57 cannot be
    ''' deleted while payment 58 exists. Payments then need a Yes in the confirmation box. Incomes
    ''' tied to a receipt are refused outright, and other incomes need confirmation. DoDeleteVoucher
    ''' does the actual work.
    ''' </summary>
    Private Sub DeleteVoucher()

        If SelVoucher Is Nothing Then
            Exit Sub
        End If

        Dim CanDel As Integer = 0

        Exc = ""

        Try
            ' isOutcome picks the table and id column the count is run against.
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                cmdTXT.CommandText = "SELECT COUNT(idOutcome) FROM tblOutcomes WHERE idOutcome > " & _
                                      SelVoucher.Cells("idOutcome").Value
            Else
                cmdTXT.CommandText = "SELECT COUNT(idIncome) FROM tblIncomes WHERE idIncome > " & _
                                      SelVoucher.Cells("idIncome").Value
            End If
            Conn.Open()
            CanDel = cmdTXT.ExecuteScalar()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The checks below run only after the connection is closed and the count succeeded;
            ' any error ends with the message box instead.
            If CanDel = 0 Then
                If SelVoucher.Cells("isOutcome").Value = 1 Then
                    If MsgBox("Έχετε επιλέξει τη διαγραφή του επιλεγμένου εντάλματος πληρωμής!" & vbNewLine & _
                              "Μετά τη διαγραφή, το ένταλμα πληρωμής θα χαθεί οριστικά." & vbNewLine & _
                              "Προτείνεται η λήψη αντιγράφου ασφαλείας πριν από τη διαγραφή." & vbNewLine & _
                              "Να γίνει η διαγραφή;", MsgBoxStyle.YesNo, "Επιβεβαίωη ενέργειας") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    ' An income voucher that is part of an issued receipt cannot be deleted here;
                    ' the receipt has to be deleted or cancelled first.
                    If SelVoucher.Cells("idReceipt").Value > 0 Then
                        MsgBox("Η διαγραφή του εντάλματος είσπραξης δεν επιτρέπεται επειδή είναι μέρος " & _
                                "μιας εκδοθείσας απόδειξης είσπραξης!" & vbNewLine & _
                                "Θα πρέπει να διαγράψετε ή να ακυρώσετε την απόδειξη είσπραξης.", _
                                MsgBoxStyle.Exclamation, MSGActCancel)
                        Exit Sub
                    Else
                        If MsgBox("Έχετε επιλέξει τη διαγραφή του επιλεγμένου εντάλματος είσπραξης!" & vbNewLine & _
                                  "Μετά τη διαγραφή, το ένταλμα είσπραξης θα χαθεί οριστικά." & vbNewLine & _
                                  "Προτείνεται η λήψη αντιγράφου ασφαλείας πριν από τη διαγραφή." & vbNewLine & _
                                  "Να γίνει η διαγραφή;", MsgBoxStyle.YesNo, "Επιβεβαίωη ενέργειας") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
                DoDeleteVoucher()
            Else
                MsgBox("Το επιλεγμένο ένταλμα δεν μπορεί να διαγραφεί επειδή δεν είναι το " & _
                       "τελευταίο εκδοθέν!", MsgBoxStyle.Exclamation, MSGActCancel)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected voucher and its dependent rows over one open connection, logs the
    ''' action, removes the grid row and refreshes other open forms. For payments it also reverts
    ''' the related bill and APD records. Errors are logged and shown only after the connection is
    ''' closed.
    ''' </summary>
    Private Sub DoDeleteVoucher()

        If SelVoucher Is Nothing Then
            Exit Sub
        End If

        Dim Total As Decimal = 0
        Dim idBill As Long = 0

        Exc = ""

        Try

            Conn.Open()
            ' Payments touch several related tables; incomes only their own row and any
            ' cancellation record.
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                cmdTXT.CommandText = "SELECT idBill FROM tblOutcomes WHERE idOutcome = " & _
                                     SelVoucher.Cells("idOutcome").Value
                ' idBill must be read before the payment row is deleted, because it comes from
                ' that row. It drives the bill updates below and the fBills refresh at the end.
                idBill = cmdTXT.ExecuteScalar()
                cmdTXT.CommandText = "DELETE FROM tblOutcomes WHERE idOutcome = " & _
                                      SelVoucher.Cells("idOutcome").Value
                cmdTXT.ExecuteNonQuery()
                'διαγράφεται και η εγγραφή που αφορά ακύρωση σχετικού παραστατικού
                cmdTXT.CommandText = "DELETE FROM tblInvoiceCancellations WHERE isOutcome=1 AND idInvoice = " & _
                                      SelVoucher.Cells("idOutcome").Value
                ' Cancellation records are keyed by isOutcome plus the voucher id, so the same
                ' number in the other kind is left alone.
                cmdTXT.ExecuteNonQuery()
                'διαγράφονται τυχόν εγγραφές βεβαιώσεων φόρου που αφορούν το ένταλμα
                cmdTXT.CommandText = "DELETE FROM tblTaxCertifItems WHERE idOutcome=" & _
                                      SelVoucher.Cells("idOutcome").Value & ""
                cmdTXT.ExecuteNonQuery()
                'διαγράφονται βεβαιώσεις φόρου που δεν περιέχουν καμία εγγραφή
                cmdTXT.CommandText = "DELETE FROM tblTaxCertif WHERE idCertif NOT IN (SELECT idCertif FROM tblTaxCertifItems)"
                cmdTXT.ExecuteNonQuery()
                'διαγραφή τυχόν εγγραφής προσωρινής εντολής πληρωμής ΕΕ
                cmdTXT.CommandText = "UPDATE LaborOutcomes SET isDeleted=1,hasChanges=1,idOfficial=0,isApproved=0 " & _
                                     "WHERE idOfficial=" & SelVoucher.Cells("idOutcome").Value
                ' Linked LaborOutcomes rows are not removed. They are flagged as deleted, changed
                ' and not approved, and their idOfficial link is reset to 0.
                cmdTXT.ExecuteNonQuery()
                'η σχετική δαπάνη τίθεται σε μη πληρωμένη και ξεκλειδώνονται οι δαπάνες χωρίς ένταλμα
                cmdTXT.CommandText = "UPDATE tblBills SET isPaid=0 WHERE idBill=" & idBill
                ' The freed bill is marked unpaid. When idBill is 0 this matches the bill with id
                ' 0, if such a row exists.
                cmdTXT.ExecuteNonQuery()
                ' This runs after the payment delete, so the bill just freed no longer appears in
                ' tblOutcomes and is unlocked, together with any other bill that has no payment.
                cmdTXT.CommandText = "UPDATE tblBills SET isLocked=0 WHERE idBill NOT IN (SELECT idBill FROM tblOutcomes)"
                cmdTXT.ExecuteNonQuery()
            Else
                cmdTXT.CommandText = "DELETE FROM tblIncomes WHERE idIncome = " & SelVoucher.Cells("idIncome").Value
                cmdTXT.ExecuteNonQuery()
                'διαγράφεται και η εγγραφή που αφορά ακύρωση σχετικού παραστατικού
                cmdTXT.CommandText = "DELETE FROM tblInvoiceCancellations WHERE isOutcome=0 AND idInvoice = " & _
                                      SelVoucher.Cells("idIncome").Value
                cmdTXT.ExecuteNonQuery()
            End If

            'γίνεται καταχώρηση της ενέργειας
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                ' The log text and the APD update below read cells of SelVoucher, so they must run
                ' before its bound row is deleted.
                LogUserAction(UserActions.DeletedOutcomeVoucher, "ΕΝΤΑΛΜΑ " & SelVoucher.Cells("idOutcome").Value & ", " & _
                              CDate(SelVoucher.Cells("DateOutcome").Value).ToString(FormatDateSimple) & ", " & _
                              SelVoucher.Cells("OutcomeType").Value & ", " & SelVoucher.Cells("Supplier").Value & ", " & _
                              CDec(SelVoucher.Cells("Amount").Value).ToString("C"), False)
            Else
                LogUserAction(UserActions.DeletedIncomeVoucher, "ΕΝΤΑΛΜΑ " & SelVoucher.Cells("idIncome").Value & ", " & _
                              CDate(SelVoucher.Cells("DateIncome").Value).ToString(FormatDateSimple) & ", " & _
                              SelVoucher.Cells("IncomeType").Value & ", " & CDec(SelVoucher.Cells("Amount").Value).ToString("C"), False)
            End If

            ' Only payments carry an APD. Its paid flag is cleared and an open APD window is
            ' refreshed with the same id.
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                'αφορά έξοδο
                'θέτει την απ.δ. σε μη πληρωμένη
                cmdTXT.CommandText = "UPDATE tblAPDs SET isPaid=0 WHERE idAPD=" & SelVoucher.Cells("idAPD").Value
                cmdTXT.ExecuteNonQuery()
                'αν η οθόνη εμφάνισης απ.δ. είναι ανοικτή, γίνεται refresh
                If fPDAs IsNot Nothing Then
                    ' The open APD window is refreshed for that idAPD only while this form's
                    ' connection is still open.
                    fPDAs.UpdateAPD(SelVoucher.Cells("idAPD").Value)
                End If
            End If

            ' Deleting the bound DataRowView removes the grid row. SelVoucher is cleared because
            ' the row it pointed to no longer exists.
            CType(SelVoucher.DataBoundItem, DataRowView).Delete()
            SelVoucher = Nothing

            ' The total is recomputed over the remaining rows, with the same rule as BuildGrid.
            For Each row In grdVouchers.Rows 'υπολογίζεται το σύνολο του νέου grid μετά τη διαγραφή
                If rdoIncome.Checked Then
                    Total += row.Cells("Amount").Value
                Else
                    Total += row.Cells("OutcomeAmount").Value
                End If
            Next

            lblVouchers.Text = "Εντάλματα: " & grdVouchers.Rows.Count & "          Τρέχον σύνολο: " & _
                                Total.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If idBill > 0 Then
                'ελέγχει αν είναι ανοικτή η οθόνη ανάλυσης δαπάνης για να γίνει refresh
                If fBills IsNot Nothing Then
                    ' fBills is refreshed only after the connection is closed, and only when the
                    ' deleted payment was tied to a bill; for incomes idBill stays 0.
                    fBills.UpdateBill(idBill)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the current column order under the payments or incomes set chosen by rdoOutcome. The
    ''' third argument is -1 both here and in LoadColumnOrder, so saving and loading address the
    ''' same stored set.
    ''' </summary>
    Private Sub SaveColumnOrder()

        Dim CO As clsGridColumnOrder

        If rdoOutcome.Checked Then
            CO = New clsGridColumnOrder(grdVouchers.Columns, clsGridColumnOrder.OrderPurposes.Outcomes, -1)
        Else
            CO = New clsGridColumnOrder(grdVouchers.Columns, clsGridColumnOrder.OrderPurposes.Incomes, -1)
        End If
        CO.SaveColumnOrder()

    End Sub

    ''' <summary>
    ''' Reads the stored order for the checked kind into DVColumns, which BuildGrid applies after
    ''' the next binding.
    ''' </summary>
    Private Sub LoadColumnOrder()

        Dim CO As clsGridColumnOrder

        If rdoOutcome.Checked Then
            CO = New clsGridColumnOrder(grdVouchers.Columns, clsGridColumnOrder.OrderPurposes.Outcomes, -1)
        Else
            CO = New clsGridColumnOrder(grdVouchers.Columns, clsGridColumnOrder.OrderPurposes.Incomes, -1)
        End If
        DVColumns = CO.LoadColumnOrder

    End Sub

    ''' <summary>
    ''' Exports the Vouchers table, laid out after the grid's columns, to ExportFile as incomes or
    ''' payments, and reports the result. Any result other than the three handled shows no message.
    ''' </summary>
    Private Sub ExportData()

        Dim CE As clsExcelExport

        If rdoIncome.Checked Then
            CE = New clsExcelExport(Vouchers, grdVouchers.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListIncomes)
        Else
            CE = New clsExcelExport(Vouchers, grdVouchers.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListOutcomes)
        End If

        Select Case CE.ExportToExcel
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine & ExportFile & _
                       vbNewLine & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select

    End Sub

    ''' <summary>
    ''' Both radio handlers call SwitchPanels, so the visible panel follows whichever button
    ''' changed.
    ''' </summary>
    Private Sub rdoIncome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoIncome.CheckedChanged
        SwitchPanels()
    End Sub

    Private Sub rdoOutcome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOutcome.CheckedChanged
        SwitchPanels()
    End Sub

    ''' <summary>
    ''' Rebuilds cboIncomeTypes so it lists only the income types tied to the chosen budget code;
    ''' the blank code (ID 0) lists all of them. Items are built the same way as in PopulateCombos.
    ''' Selecting index 0 at the end raises cboIncomeTypes_SelectedIndexChanged, which drops the
    ''' person filter.
    ''' </summary>
    Private Sub cboIncomeCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIncomeCodes.SelectedIndexChanged

        Dim dr As DataRow = Nothing
        Dim LST As cComboItem = Nothing
        Dim CX As cComboItem = DirectCast(cboIncomeCodes.SelectedItem, cComboItem)
        Dim X As Integer

        cboIncomeTypes.Items.Clear()
        cboIncomeTypes.Items.Add(New cComboItem("", 0))
        ' tblIncomeTypes.Select matches the type rows whose idDrawingBudget equals the chosen
        ' code's ID.
        If CX.ID > 0 Then
            Dim RS() As DataRow = tblIncomeTypes.Select("idDrawingBudget=" & CX.ID)
            For X = 0 To RS.Length - 1
                dr = RS(X)
                LST = New cComboItem(dr)
                LST.Tag = dr!idDrawingBudget
                LST.ShowCustomer = dr!ReqSupplierID
                LST.ShowList = dr!ReqMemberID Or dr!ReqFriendID
                If dr!ReqMemberID Then
                    LST.ListType = cComboItem.ListTypes.Members
                ElseIf dr!ReqFriendID Then
                    LST.ListType = cComboItem.ListTypes.Friends
                Else
                    LST.ListType = cComboItem.ListTypes.None
                End If
                cboIncomeTypes.Items.Add(LST)
            Next
        Else
            For Each dr In tblIncomeTypes.Rows
                LST = New cComboItem(dr)
                LST.Tag = dr!idDrawingBudget
                LST.ShowCustomer = dr!ReqSupplierID
                LST.ShowList = dr!ReqMemberID Or dr!ReqFriendID
                If dr!ReqMemberID Then
                    LST.ListType = cComboItem.ListTypes.Members
                ElseIf dr!ReqFriendID Then
                    LST.ListType = cComboItem.ListTypes.Friends
                Else
                    LST.ListType = cComboItem.ListTypes.None
                End If
                cboIncomeTypes.Items.Add(LST)
            Next
        End If

        cboIncomeTypes.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Matches the person filter to the chosen income type. The member or friend picker is enabled
    ''' for types that need one, and the income source combo is then disabled. Every change clears
    ''' Member, so the person has to be picked again.
    ''' </summary>
    Private Sub cboIncomeTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIncomeTypes.SelectedIndexChanged

        Dim LST As cComboItem = DirectCast(cboIncomeTypes.SelectedItem, cComboItem)

        Member = Nothing
        lblMEM.Text = "Μέλος"

        ' For a friend type the label caption also switches to "Φίλος"; otherwise it stays at the
        ' "Μέλος" set above.
        If LST.ShowList Then
            btnMember.Enabled = True
            If LST.ListType = cComboItem.ListTypes.Members Then
                cboIncomeSource.Enabled = False
                lblMember.Text = "Όλα τα μέλη"
            ElseIf LST.ListType = cComboItem.ListTypes.Friends Then
                cboIncomeSource.Enabled = False
                lblMember.Text = "Όλοι οι φίλοι"
                lblMEM.Text = "Φίλος"
            End If
        Else
            cboIncomeSource.Enabled = True
            btnMember.Enabled = False
            lblMember.Text = ""
        End If
        cboIncomeSource.Text = ""

    End Sub

    ''' <summary>
    ''' Resets all filters to their defaults but does not run a new search; the grid keeps its last
    ''' results.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    ''' <summary>
    ''' Strips any euro sign, so the box holds a bare number while it is edited; ShowEuro runs again
    ''' on Leave.
    ''' </summary>
    Private Sub txtAmountFrom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountFrom.GotFocus
        If Trim(txtAmountFrom.Text).Length > 0 Then
            txtAmountFrom.Text = Trim(txtAmountFrom.Text.Replace("€", ""))
        End If
    End Sub

    Private Sub txtAmountTo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountTo.GotFocus
        If Trim(txtAmountTo.Text).Length > 0 Then
            txtAmountTo.Text = Trim(txtAmountTo.Text.Replace("€", ""))
        End If
    End Sub

    Private Sub txtAmountFrom_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmountFrom.Leave
        If Trim(txtAmountFrom.Text).Length > 0 Then ShowEuro(txtAmountFrom)
    End Sub

    Private Sub txtAmountTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmountTo.Leave
        If Trim(txtAmountTo.Text).Length > 0 Then ShowEuro(txtAmountTo)
    End Sub

    ''' <summary>
    ''' Text that IsNumeric rejects is wiped as soon as it is entered, leaving the box empty.
    ''' </summary>
    Private Sub txtAmountFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmountFrom.TextChanged
        If Trim(txtAmountFrom.Text).Length > 0 Then
            If Not IsNumeric(Trim(txtAmountFrom.Text)) Then
                txtAmountFrom.Text = ""
            End If
        End If
    End Sub

    Private Sub txtAmountTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmountTo.TextChanged
        If Trim(txtAmountTo.Text).Length > 0 Then
            If Not IsNumeric(Trim(txtAmountTo.Text)) Then
                txtAmountTo.Text = ""
            End If
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call SearchVouchers()
    End Sub

    ''' <summary>
    ''' Enables each context-menu item from the current state. Edit needs an active budget. Cancel
    ''' also needs a non-cancelled voucher and an admin or editing user. Delete needs the same user
    ''' rights and none of the four voucher editing forms open. The cancellation report applies only
    ''' to cancelled vouchers. Printing one voucher needs a selection, while bulk export and print
    ''' need only rows.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        If SelVoucher IsNot Nothing Then
            mnuEdit.Enabled = (grdVouchers.Rows.Count > 0) And Organization.Budget.IsActive
            mnuCancel.Enabled = grdVouchers.Rows.Count > 0 And Not SelVoucher.Cells("isCancelled").Value And _
                Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuDelete.Enabled = (grdVouchers.Rows.Count > 0) And Organization.Budget.IsActive And fOutcome Is Nothing And _
                                fIncome Is Nothing And fAPD Is Nothing And fOutcomeAPD Is Nothing And _
                                (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuCancelReport.Enabled = SelVoucher.Cells("isCancelled").Value
        Else
            mnuEdit.Enabled = False
            mnuDelete.Enabled = False
            mnuCancel.Enabled = False
            mnuCancelReport.Enabled = False
        End If
        mnuExportToExcel.Enabled = grdVouchers.Rows.Count > 0
        mnuDoPrint.Enabled = grdVouchers.Rows.Count > 0
        mnuExport.Enabled = grdVouchers.Rows.Count > 0
        mnuPrint.Enabled = (grdVouchers.Rows.Count > 0) And (Not SelVoucher Is Nothing)
    End Sub

    ''' <summary>
    ''' Only user drags are saved; reordering done while populating is ignored.
    ''' </summary>
    Private Sub grdVouchers_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdVouchers.ColumnDisplayIndexChanged
        If Not isPopulating Then Call SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Clearing the selection after binding leaves no row preselected, so actions wait for the user
    ''' to pick a row.
    ''' </summary>
    Private Sub grdVouchers_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdVouchers.DataBindingComplete
        grdVouchers.ClearSelection()
    End Sub

    ''' <summary>
    ''' With full-row selection, the first selected row is the one acted on. The main toolbar's
    ''' delete button follows the menu's delete rule, without the user-rights check.
    ''' </summary>
    Private Sub grdVouchers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdVouchers.SelectionChanged

        If grdVouchers.SelectedRows.Count > 0 Then
            SelVoucher = grdVouchers.SelectedRows(0)
            fMain.btnDelete.Enabled = (grdVouchers.Rows.Count > 0) And Organization.Budget.IsActive And fOutcome Is Nothing And _
                            fIncome Is Nothing And fAPD Is Nothing And fOutcomeAPD Is Nothing
        Else
            SelVoucher = Nothing
            fMain.btnDelete.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reuses an open report viewer by loading the new voucher into it, and otherwise opens one.
    ''' isOutcome decides which id column is read and which report type is used.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If fReportView Is Nothing Then
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                fReportView = New frmReportView(SelVoucher.Cells("idOutcome").Value, frmReportView.ReportTypes.Outcome)
            Else
                fReportView = New frmReportView(SelVoucher.Cells("idIncome").Value, frmReportView.ReportTypes.Income)
            End If
            fReportView.StartPosition = FormStartPosition.CenterScreen
            fReportView.MdiParent = fMain
            fReportView.Show()
        Else
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                fReportView.LoadInvoice(SelVoucher.Cells("idOutcome").Value, frmReportView.ReportTypes.Outcome)
            Else
                fReportView.LoadInvoice(SelVoucher.Cells("idIncome").Value, frmReportView.ReportTypes.Income)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every cell of the selected row into a one-row DataTable, typed by each cell's
    ''' ValueType, and hands that row to the editing form. An already open editing form is reloaded
    ''' rather than recreated.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click

        Dim DT As New DataTable
        Dim DR As DataRow = Nothing

        'δημιουργεί έναν πίνακα και ένα datarow για τα δεδομένα που εισάγονται στη φόρμα
        For Each C As DataGridViewCell In SelVoucher.Cells
            ' Columns take the grid column names, so the editing form sees the same field names as
            ' the query.
            DT.Columns.Add(New DataColumn(C.OwningColumn.Name, C.ValueType))
        Next
        ' The row is created from DT but never added to it; only the detached DataRow is passed
        ' on.
        DR = DT.NewRow

        For Each C As DataGridViewCell In SelVoucher.Cells
            DR(C.OwningColumn.Name) = C.Value
        Next

        If SelVoucher.Cells("isOutcome").Value = 1 Then
            ' A payment with idAPD 0 opens frmOutcome; one linked to an APD opens frmOutcomeAPD
            ' with both ids.
            If SelVoucher.Cells("idAPD").Value = 0 Then
                If fOutcome Is Nothing Then
                    fOutcome = New frmOutcome(FormStates.Edit, SelVoucher.Cells("idOutcome").Value, DR)
                    fOutcome.StartPosition = FormStartPosition.CenterScreen
                    fOutcome.MdiParent = fMain
                    fOutcome.Show()
                Else
                    fOutcome.LoadOutcome(FormStates.Edit, SelVoucher.Cells("idOutcome").Value, DR)
                End If
                fOutcome.Activate()
            Else
                If fOutcomeAPD Is Nothing Then
                    fOutcomeAPD = New frmOutcomeAPD(FormStates.Edit, SelVoucher.Cells("idAPD").Value, SelVoucher.Cells("idOutcome").Value, DR)
                    fOutcomeAPD.StartPosition = FormStartPosition.CenterScreen
                    fOutcomeAPD.MdiParent = fMain
                    fOutcomeAPD.Show()
                Else
                    fOutcomeAPD.LoadOutcome(FormStates.Edit, SelVoucher.Cells("idAPD").Value, SelVoucher.Cells("idOutcome").Value, DR)
                End If
                fOutcomeAPD.Activate()
            End If
        Else
            If fIncome Is Nothing Then
                fIncome = New frmIncome(FormStates.Edit, SelVoucher.Cells("idIncome").Value, DR)
                fIncome.StartPosition = FormStartPosition.CenterScreen
                fIncome.MdiParent = fMain
                fIncome.Show()
            Else
                fIncome.LoadIncome(FormStates.Edit, SelVoucher.Cells("idIncome").Value, DR)
            End If
            fIncome.Activate()

        End If

    End Sub

    ''' <summary>
    ''' Keeps the from-date no earlier than 1 January of the budget year. Setting Value here raises
    ''' the event again, and that second call finds the date in range.
    ''' </summary>
    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        If DateFrom.Value < CDate("1/1/" & Organization.Budget.BudgetYear) Then
            DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the to-date no later than 31 December of the budget year, in the same way.
    ''' </summary>
    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        If DateTo.Value > CDate("31/12/" & Organization.Budget.BudgetYear) Then
            DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        End If
    End Sub

    ''' <summary>
    ''' Public entry point, so callers outside the form go through the same checks and confirmations
    ''' as the context menu.
    ''' </summary>
    Public Sub Delete()
        Call DeleteVoucher()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Call DeleteVoucher()
    End Sub

    Private Sub btnSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupplier.Click
        ' Opens the supplier list with this form as its opener, or points an already open list
        ' back at this form; SetSupplier is the public method through which a chosen supplier is
        ' set.
        If fSuppliers Is Nothing Then
            'Χρησιμοποιεί το frmVouchers σαν opener
            fSuppliers = New frmSuppliers(Me)
            fSuppliers.StartPosition = FormStartPosition.CenterScreen
            fSuppliers.MdiParent = fMain
            fSuppliers.Show()
        Else
            fSuppliers.Opener = Me
            fSuppliers.Activate()
        End If
    End Sub

    ''' <summary>
    ''' pnlTop.Height is compared with the closed height, so any other height counts as open and the
    ''' click collapses the panel.
    ''' </summary>
    Private Sub lnkSearchForm_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSearchForm.LinkClicked
        If pnlTop.Height = SearchPanelClosed Then
            pnlTop.Height = SearchPanelOpen
            lnkSearchForm.Text = "Κριτήρα αναζήτησης ενταλμάτων (κάντε κλικ για απόκρυψη)"
        Else
            pnlTop.Height = SearchPanelClosed
            lnkSearchForm.Text = "Κριτήρα αναζήτησης ενταλμάτων (κάντε κλικ για εμφάνηση)"
        End If
    End Sub

    ''' <summary>
    ''' Collects the voucher ids of all grid rows, in grid order, and opens frmExporter for them
    ''' with True as its first argument. Nothing happens while an exporter is already open, and
    ''' FormClosing refuses to close this form while the exporter is still processing.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click

        Dim IDs As List(Of Integer)
        Dim row1 As DataGridViewRow
        Dim row2 As DataGridViewRow

        If fExporter Is Nothing Then
            IDs = New List(Of Integer)
            Exc = ""
            Try
                If rdoIncome.Checked Then
                    For Each row1 In grdVouchers.Rows
                        IDs.Add(row1.Cells("idIncome").Value)
                    Next
                    fExporter = New frmExporter(True, frmExporter.ReportTypes.Income, IDs)
                Else
                    For Each row2 In grdVouchers.Rows
                        IDs.Add(row2.Cells("idOutcome").Value)
                    Next
                    fExporter = New frmExporter(True, frmExporter.ReportTypes.Outcome, IDs)
                End If
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same id collection as mnuExport_Click, but passes False as frmExporter's first argument.
    ''' </summary>
    Private Sub mnuDoPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoPrint.Click

        Dim IDs As List(Of Integer)
        Dim row1 As DataGridViewRow
        Dim row2 As DataGridViewRow

        If fExporter Is Nothing Then
            IDs = New List(Of Integer)
            Exc = ""
            Try
                If rdoIncome.Checked Then
                    For Each row1 In grdVouchers.Rows
                        IDs.Add(row1.Cells("idIncome").Value)
                    Next
                    fExporter = New frmExporter(False, frmExporter.ReportTypes.Income, IDs)
                Else
                    For Each row2 In grdVouchers.Rows
                        IDs.Add(row2.Cells("idOutcome").Value)
                    Next
                    fExporter = New frmExporter(False, frmExporter.ReportTypes.Outcome, IDs)
                End If
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If

    End Sub

    Private Sub btnMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMember.Click
        Dim LST As cComboItem = DirectCast(cboIncomeTypes.SelectedItem, cComboItem)
        ' The selected income type's ListType decides whether the members index or the friends
        ' index opens. An open index is reused with this form set as its opener again; SetMember
        ' is the public method through which a chosen person is set.
        If LST.ListType = cComboItem.ListTypes.Members Then
            If fMembersIndex Is Nothing Then
                'Χρησιμοποιεί το frmVouchers σαν opener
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
                'Χρησιμοποιεί το frmVouchers σαν opener
                fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Me)
                fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
                fFriendsIndex.MdiParent = fMain
                fFriendsIndex.Show()
            Else
                fFriendsIndex.Opener = Me
                fFriendsIndex.Activate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' An income voucher issued from a receipt (idReceipt greater than 0) can be cancelled only
    ''' through its receipt. Otherwise frmCancellation runs modally for the selected row, and the
    ''' global reference is cleared when it closes.
    ''' </summary>
    Private Sub mnuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        If SelVoucher.Cells("isOutcome").Value = 0 Then
            If SelVoucher.Cells("idReceipt").Value > 0 Then
                MsgBox("Το ένταλμα είσπραξης που επιλέξατε εκδόθηκε μετά από καταχώρηση απόδειξης είσπραξης." & vbNewLine & _
                        "Για να το ακυρώσετε, πρέπει να ακυρώσετε την απόδειξη είσπραξης.", MsgBoxStyle.Exclamation, MSGActCancel)
            Else
                fCancellation = New frmCancellation(True, SelVoucher, False)
                fCancellation.StartPosition = FormStartPosition.CenterScreen
                fCancellation.ShowDialog()
                fCancellation = Nothing
            End If
        Else
            fCancellation = New frmCancellation(True, SelVoucher, False)
            fCancellation.StartPosition = FormStartPosition.CenterScreen
            fCancellation.ShowDialog()
            fCancellation = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Looks up the cancellation record of the selected voucher by kind and id, then shows it in
    ''' the report viewer, reusing a viewer that is already open. The viewer is opened only when the
    ''' lookup raised no error.
    ''' </summary>
    Private Sub mnuCancelReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancelReport.Click

        Dim idCancel As Integer = 0

        Exc = ""

        Try
            If SelVoucher.Cells("isOutcome").Value = 1 Then
                cmdTXT.CommandText = "SELECT idCancel FROM tblInvoiceCancellations WHERE isOutcome=1 AND idInvoice=" & _
                                        SelVoucher.Cells("idOutcome").Value
            Else
                cmdTXT.CommandText = "SELECT idCancel FROM tblInvoiceCancellations WHERE isOutcome=0 AND idInvoice=" & _
                                        SelVoucher.Cells("idIncome").Value
            End If
            Conn.Open()
            idCancel = cmdTXT.ExecuteScalar
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length = 0 Then
            If fReportView Is Nothing Then
                fReportView = New frmReportView(idCancel, frmReportView.ReportTypes.InvoiceCancellation)
                fReportView.StartPosition = FormStartPosition.CenterScreen
                fReportView.MdiParent = fMain
                fReportView.Show()
            Else
                fReportView.LoadInvoice(idCancel, frmReportView.ReportTypes.InvoiceCancellation)
            End If
        Else
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Asks for a target .xls path and exports only when the dialog is confirmed. The file name is
    ''' reset first, so the dialog does not offer the previous path.
    ''' </summary>
    Private Sub mnuExportToExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel" ' Ορίζει τον ελληνικό τίτλο του παραθύρου
        SaveFL.Filter = "Αρχείο Excel|*.xls" 'εμφανίζει μόνο αρχεία .xls
        SaveFL.FileName = ""
        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then 'έγινε επιλογή αρχείου
            ExportFile = SaveFL.FileName
            Call ExportData()
        End If
    End Sub

End Class
