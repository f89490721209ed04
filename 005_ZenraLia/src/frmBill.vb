' Runs a form for entering a new bill or editing a stored one: supplier, invoice type, receipt
' number, amount, FPA, withholding percentages, budget code and outcome type. The constructor
' loads the lookup tables once, and Load builds the combos from them. After that, LoadBill fills
' the controls from tblBills, and Save validates the input and calls usp_SaveBill. Each database
' step uses the shared Conn, cmdTXT, cmdSP, adGen and dsGen, resets the shared Exc, and closes the
' connection in Finally. The combos must be populated before ClearFields or LoadBill run, because
' both select index 0 and pick items by ID.
Imports VistaDB.Provider
Imports VistaDB

''' <summary>
''' Only one instance is expected at a time: it registers itself as "fBill" in LoadedForms and
''' clears the global fBill on closing.
''' </summary>
Public Class frmBill

    ''' <summary>
    ''' These four tables come from the result sets of usp_GetOutcomeLookups and are read by every
    ''' combo-building method. They stay in memory between saves until GetLookupData reloads them.
    ''' </summary>
    Dim tblInvoiceTypes As DataTable
    Dim tblOutcomeTypes As DataTable
    Dim tblCodes As DataTable
    Dim tblCumulators As DataTable

    ''' <summary>
    ''' Not referenced anywhere in the code below.
    ''' </summary>
    Private TXT As New clsAmoutText
    ''' <summary>
    ''' CreateNew or an edit state; it decides the window title, the confirmation text, the logged
    ''' action and the follow-up after a successful save.
    ''' </summary>
    Private mFormState As FormStates
    Private mGridRow As DataRow
    ''' <summary>
    ''' Set while PopulateCombos clears and refills the combos, so that the SelectedIndexChanged
    ''' handlers ignore those changes instead of rebuilding dependent combos half-way.
    ''' </summary>
    Private IsPopulating As Boolean
    Private mIdBill As Long
    Private Supplier As ListViewItem
    ''' <summary>
    ''' Title of the invoice type flagged isForAPD. That type is left out of the invoice combo, and
    ''' FieldsValid refuses it when typed in by hand.
    ''' </summary>
    Private APDTypeTitle As String

    ''' <summary>
    ''' GetLookupData runs before InitializeComponent because it touches no controls; the Load
    ''' handler later needs its tables to build the combos.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, Optional ByVal IdBill As Long = 0, Optional ByVal GridRow As DataRow = Nothing)
        mFormState = FormState
        mGridRow = GridRow
        mIdBill = IdBill
        GetLookupData()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ActivatedForm is the shared pointer the main window uses to route toolbar actions;
    ''' ButtonStates then updates those buttons for this form.
    ''' </summary>
    Private Sub frmBill_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Re-enables the menu entry disabled in Load and clears fBill, so the next menu click creates
    ''' a fresh form instead of reusing a disposed one.
    ''' </summary>
    Private Sub frmBill_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuBill.Enabled = True        ' Here the menu link is set to enabled
        If LoadedForms.Count > 0 Then RemoveForm("fBill")
        Deactivating()
        fBill = Nothing

    End Sub

    ''' <summary>
    ''' Ctrl+N and Ctrl+S act only while the matching toolbar button on fMain is enabled, so the
    ''' keyboard cannot bypass the toolbar's state.
    ''' </summary>
    Private Sub frmBill_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If (e.Control AndAlso e.KeyCode = Keys.N) Then
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf (e.Control AndAlso e.KeyCode = Keys.S) Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    ''' <summary>
    ''' Builds the tax hint, fills the combos and resets the fields. In edit mode it then loads the
    ''' bill given to the constructor.
    ''' </summary>
    Private Sub frmBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        MdiParent = fMain                        ' Make this form child of fMain
        fMain.mnuBill.Enabled = False            ' Disable respective menu
        LoadedForms.Add(Me, "fBill")             ' Add the form in loaded forms

        ' Lists every visible withholding rate. A stored 20 is divided by 100 and shown by the "P"
        ' format as twenty percent, followed by its label and ", ".
        For i As Integer = 0 To TaxPercents.Length - 1
            If TaxVisibles(i) Then msg &= (TaxPercents(i) / 100).ToString("P") & " " & TaxLabels(i) & ", "
        Next
        ' Trim drops the trailing space and Substring cuts at the last comma. With two visible
        ' rates, "r1 L1, r2 L2, " becomes "r1 L1, r2 L2". If no rate is visible, the hint stays
        ' empty.
        If msg.Length > 0 Then
            msg = Trim(msg)
            msg = msg.Substring(0, msg.LastIndexOf(","))
        End If
        lblTaxHint.Text = msg
        lblInfo.Text = "Τα παραστατικά καταχωρούνται στον κατάλογο παραστατικών, ανεξαρτήτως οικονομικής χρήσης!"

        ' PopulateCombos must come first: ClearFields sets SelectedIndex to 0, which needs the
        ' blank item that PopulateCombos adds.
        PopulateCombos()
        ClearFields()
        chkPaid.Enabled = True
        If mFormState = FormStates.CreateNew Then
            Text = "Παραστατικό (νέα καταχώρηση)"
            ' A new bill cannot be marked as paid at entry; chkPaid is enabled only when a stored
            ' bill is loaded.
            chkPaid.Enabled = False
        Else
            Text = "Παραστατικό (επεξεργασία)"
            LoadBill(mFormState, mIdBill, mGridRow)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first item whose ID matches. If nothing matches, the current selection is left
    ''' unchanged. Selecting an item fires the combo's SelectedIndexChanged handler.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        Dim CBI As cComboItem
        For Each CBI In CBO.Items
            If CBI.ID = ID Then
                CBO.SelectedItem = CBI
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the bill row and its supplier, then copies every stored value into the controls. A
    ''' missing bill makes Rows(0) throw; the error is caught, logged and shown, and the fields stay
    ''' cleared.
    ''' </summary>
    Public Sub LoadBill(ByVal FormState As FormStates, ByVal IdBill As Long, ByVal GridRow As DataRow)
        Dim drBil As DataRow = Nothing
        Dim drSup As DataRow = Nothing

        Exc = ""
        mFormState = FormState
        mIdBill = IdBill
        mGridRow = GridRow
        Text = "Παραστατικό (επεξεργασία)"

        ClearFields()
        chkPaid.Enabled = True

        Try
            cmdTXT.CommandText = "SELECT * FROM tblBills WHERE idBill=" & IdBill
            adGen.SelectCommand = cmdTXT
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen, "bill")
            drBil = dsGen.Tables("bill").Rows(0)
            ' The nested SELECT supplies the category title, which LoadBill, InitSupplier and
            ' SetSupplier all show in front of the supplier name.
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & drBil("idSupplier")
            adGen.Fill(dsGen, "supplier")
            drSup = dsGen.Tables("supplier").Rows(0)
            ' Builds the item in the same layout that SetSupplier expects: Text is the category,
            ' and SubItems 1 to 4 are title, AFM, DOY and address, because SubItems(0) is the item
            ' text itself.
            Supplier = New ListViewItem
            Supplier.Tag = drBil("idSupplier")
            Supplier.Text = "" & drSup("Category")
            Supplier.SubItems.Add("" & drSup("Title"))
            Supplier.SubItems.Add("" & drSup("AFM"))
            Supplier.SubItems.Add("" & drSup("DOY"))
            Supplier.SubItems.Add("" & drSup("Address"))
            lblSupplier.Text = drSup("Category") & ": " & drSup("Title") & _
                ", Α.Φ.Μ.: " & drSup("AFM") & _
                ", Δ.Ο.Υ.: " & drSup("DOY")

            SelectComboItem(cboInvoiceType, drBil("idInvoiceType"))

            txtReceipt.Text = drBil("Receipt")
            txtAmount.Text = drBil("Amount")
            txtFPA.Text = drBil("FPA")
            ' Percentages are stored as whole numbers, so 20 is shown as twenty percent; the "%"
            ' is stripped again when the text is parsed.
            txtTaxPercent.Text = CDec(drBil("TaxPercent") / 100).ToString("P")
            txtMTPYPercent.Text = CDec(drBil("MTPYPercent") / 100).ToString("P")
            txtIKAEmployerPercent.Text = CDec(drBil("IKAEmployerPercent") / 100).ToString("P")
            txtIKAEmployeePercent.Text = CDec(drBil("IKAEmployeePercent") / 100).ToString("P")
            chkToSupCustReport.Checked = drBil("ToCustSup")
            chkPaid.Checked = drBil("isPaid")
            DateBill.Value = drBil("DateBill")
            ' A budget code stored with CumulateTo = 0 is a top-level code and is selected
            ' directly. Otherwise its parent cumulator is selected first, which fires
            ' cboBudgetCodes_SelectedIndexChanged and fills cboChild; only then can the child be
            ' selected, and that in turn fills cboOutcomeType. Reversing these steps would leave
            ' the child and outcome selections unmatched.
            If drBil("idDrawingBudget") > 0 Then
                If tblCodes.Select("idDrawingBudget=" & drBil("idDrawingBudget"))(0)("CumulateTo") = 0 Then
                    SelectComboItem(cboBudgetCodes, drBil("idDrawingBudget"))
                Else
                    SelectComboItem(cboBudgetCodes, tblCodes.Select("idDrawingBudget=" & drBil("idDrawingBudget"))(0)("CumulateTo"))
                    SelectComboItem(cboChild, drBil("idDrawingBudget"))
                End If
                ' Runs only when a budget code is stored, because only then has cboOutcomeType
                ' been filled by the selection handlers above.
                SelectComboItem(cboOutcomeType, drBil("idOutcomeType"))
            End If
            ShowEuro(txtAmount)
            ShowEuro(txtFPA)
            ' Recomputes the withholding labels from the loaded amount and percentages.
            CalculateTaxes()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Switches to entry mode without reloading the lookups. The date survives when chkPersistDate
    ''' is checked.
    ''' </summary>
    Public Sub CreateNew()
        mFormState = FormStates.CreateNew
        Text = "Παραστατικό (νέα καταχώρηση)"
        mGridRow = Nothing
        mIdBill = 0
        ClearFields()
    End Sub

    ''' <summary>
    ''' Resets every input to zero or blank and drops the supplier. cboBudgetCodes.SelectedIndex = 0
    ''' fires its handler with ID 0, which disables the dependent combos before they are emptied
    ''' here.
    ''' </summary>
    Private Sub ClearFields()
        txtReceipt.Text = ""
        txtFPA.Text = CDec(0).ToString("C")
        txtAmount.Text = CDec(0).ToString("C")
        lblTaxAmount.Text = CDec(0).ToString("C")
        lblMTPYAmount.Text = CDec(0).ToString("C")
        lblIKAEmployerAmount.Text = CDec(0).ToString("C")
        lblIKAEmployeeAmount.Text = CDec(0).ToString("C")
        txtTaxPercent.Text = CDec(0).ToString("P")
        txtMTPYPercent.Text = CDec(0).ToString("P")
        txtIKAEmployerPercent.Text = CDec(0).ToString("P")
        txtIKAEmployeePercent.Text = CDec(0).ToString("P")

        cboInvoiceType.SelectedIndex = 0
        cboInvoiceType.Text = ""
        lblSupplier.Text = ""

        chkToSupCustReport.Checked = True

        cboBudgetCodes.SelectedIndex = 0

        ' Clearing the items leaves both combos without the blank entry. They are refilled only
        ' when a budget code or child is picked.
        cboChild.Items.Clear()
        cboOutcomeType.Items.Clear()
        cboChild.Enabled = False
        cboOutcomeType.Enabled = False
        Supplier = Nothing

        ' Unless the date is pinned, a budget year other than the current one defaults to its last
        ' day, built as day/month/year text for CDate. In the current year it defaults to today,
        ' with the time dropped by formatting through FormatDateSimple and parsing back.
        If Not chkPersistDate.Checked Then
            If Organization.Budget.BudgetYear <> Date.Now.Year Then
                DateBill.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            Else
                DateBill.Value = CDate(Date.Now.ToString(FormatDateSimple))
            End If
        End If

        chkPaid.Checked = False
        chkPaid.Enabled = False
        DateBill.Focus()
    End Sub

    ''' <summary>
    ''' Calls usp_GetOutcomeLookups for the current budget. The procedure returns four result sets,
    ''' and the renaming assumes they always arrive in the order codes, invoice types, outcome
    ''' types, cumulators.
    ''' </summary>
    Private Sub GetLookupData()
        Dim parID As New VistaDBParameter("@idBudget", VistaDBType.Int, 4)
        Exc = ""
        Try
            ClearDataset()
            parID.Value = Organization.Budget.IdBudget
            ' The parameter is added to the shared cmdSP and removed in Finally, so later calls
            ' such as Save start with an empty parameter list.
            cmdSP.Parameters.Add(parID)
            cmdSP.CommandText = "usp_GetOutcomeLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cums"
            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")
            tblCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")
            ' Runs on the connection opened for the procedure. Only the first isForAPD title is
            ' kept.
            cmdTXT.CommandText = "SELECT TOP 1 Title FROM LookupInvoiceTypes WHERE isForAPD=1"
            APDTypeTitle = cmdTXT.ExecuteScalar
            If APDTypeTitle Is DBNull.Value Then
                APDTypeTitle = ""
            Else
                APDTypeTitle = Trim(APDTypeTitle)
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the budget-code and invoice-type combos from the lookup tables. Each combo starts
    ''' with a blank item of ID 0, which the rest of the form treats as "nothing selected".
    ''' </summary>
    Private Sub PopulateCombos()
        Dim DRW As DataRow = Nothing
        Dim CBI As cComboItem = Nothing
        Dim intCount As Integer = 0

        Exc = ""
        Try
            IsPopulating = True
            cboInvoiceType.Items.Clear()
            cboBudgetCodes.Items.Clear()
            cboChild.Items.Clear()
            cboBudgetCodes.Text = ""
            cboInvoiceType.Text = ""

            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboInvoiceType.Items.Add(New cComboItem("", 0))
            cboChild.Items.Add(New cComboItem("", 0))

            ' Only top-level codes (CumulateTo = 0) go in here, sorted by title. Codes that belong
            ' to a cumulator appear only in cboChild after their cumulator is chosen.
            For Each DRW In tblCodes.Select("CumulateTo=0", "Title ASC")
                CBI = New cComboItem
                CBI.ID = DRW("idDrawingBudget")
                CBI.Amount = DRW("ForecastRest")
                CBI.Text = DRW("BudgetCode") & ": " & DRW("Title")
                CBI.IsCumulator = False
                cboBudgetCodes.Items.Add(CBI)
            Next

            ' Cumulators are appended after the ordinary codes with Amount 0 and IsCumulator True.
            ' This flag makes the selection handler, FieldsValid and Save require and use a child
            ' code.
            For Each DRW In tblCumulators.Rows
                CBI = New cComboItem
                CBI.ID = DRW("idDrawingBudget")
                CBI.Text = DRW("BudgetCode") & ": " & DRW("Title")
                CBI.Amount = 0
                CBI.IsCumulator = True
                cboBudgetCodes.Items.Add(CBI)
            Next

            ' Invoice types flagged isForAPD are left out, so the reserved type cannot be picked
            ' from the list.
            For Each DRW In tblInvoiceTypes.Rows
                If Not DRW("isForAPD") Then cboInvoiceType.Items.Add(New cComboItem(DRW))
            Next

            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Sets the supplier from its id. Anything other than exactly one matching row that is read
    ''' clears the supplier.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)
        Dim drSup As DataRow = Nothing

        Exc = ""
        Try
            Supplier = New ListViewItem
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier
            Conn.Open()
            adGen.Fill(dsGen, "supplier")
            If dsGen.Tables("supplier").Rows.Count = 1 Then
                drSup = dsGen.Tables("supplier").Rows(0)
                Supplier.Tag = IDSupplier
                lblSupplier.Text = drSup("Category") & ": " & drSup("Title") & _
                    ", Α.Φ.Μ.: " & drSup("AFM") & _
                    ", Δ.Ο.Υ.: " & drSup("DOY")
            Else
                Supplier = Nothing
                lblSupplier.Text = ""
            End If
        Catch ex As Exception
            Exc = ex.Message
            Supplier = Nothing
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Only cboInvoiceType is handled, matched by control name; any other combo is ignored. The
    ''' backing row is removed too, so a later rebuild in SetComboItem does not bring the item back.
    ''' </summary>
    Public Sub RemoveComboItem(ByVal CBO As ComboBox, ByVal ItemID As Integer)
        Dim DRWS() As DataRow = Nothing
        Dim CBI As cComboItem = Nothing

        Exc = ""
        Try
            If CBO.Name.Equals(cboInvoiceType.Name) Then
                For Each Item As cComboItem In cboInvoiceType.Items
                    If Item.ID = ItemID Then
                        CBI = Item
                        Exit For
                    End If
                Next
                If CBI IsNot Nothing Then
                    cboInvoiceType.Items.Remove(CBI)
                    DRWS = tblInvoiceTypes.Select("ID=" & ItemID)
                    If DRWS.Length > 0 Then tblInvoiceTypes.Rows.Remove(DRWS(0))
                End If
                ' Selection returns to the blank item whether or not the ID was found.
                cboInvoiceType.SelectedIndex = 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Adds or renames an invoice type in both tblInvoiceTypes and cboInvoiceType, then rebuilds
    ''' the combo from the table so that the two stay in step. Only cboInvoiceType is handled.
    ''' </summary>
    Public Sub SetComboItem(ByVal CBO As ComboBox, ByVal ItemText As String, ByVal ItemID As Integer, ByVal IsNewItem As Boolean)
        Dim DRW As DataRow = Nothing
        Dim DRWS() As DataRow = Nothing
        Dim CBI As cComboItem = Nothing
        Dim IDTemp As Integer = 0

        Exc = ""
        Try
            If CBO.Name.Equals(cboInvoiceType.Name) Then
                If IsNewItem Then
                    ' A new item keeps the previous selection by ID, because the rebuilt list has
                    ' one more entry. Rows added here have a null isForAPD, which the IsDBNull
                    ' test lets through.
                    IDTemp = DirectCast(cboInvoiceType.SelectedItem, cComboItem).ID
                    DRW = tblInvoiceTypes.NewRow
                    DRW("ID") = ItemID
                    DRW("Title") = ItemText
                    tblInvoiceTypes.Rows.Add(DRW)
                    cboInvoiceType.Items.Clear()
                    cboInvoiceType.Items.Add(New cComboItem("", 0))
                    For Each DRW In tblInvoiceTypes.Rows
                        If IsDBNull(DRW("isForAPD")) OrElse Not DRW("isForAPD") Then cboInvoiceType.Items.Add(New cComboItem(DRW))
                    Next
                    For Each Item As cComboItem In cboInvoiceType.Items
                        If Item.ID = IDTemp Then
                            cboInvoiceType.SelectedItem = Item
                            Exit For
                        End If
                    Next
                Else
                    For Each Item As cComboItem In cboInvoiceType.Items
                        If Item.ID = ItemID Then
                            CBI = Item
                            Exit For
                        End If
                    Next
                    If CBI IsNot Nothing Then
                        ' A rename keeps the previous selection by index. The rebuild walks the
                        ' same rows in the same order, so every item keeps its position.
                        IDTemp = cboInvoiceType.SelectedIndex
                        DRWS = tblInvoiceTypes.Select("ID=" & ItemID)
                        If DRWS.Length > 0 Then
                            DRWS(0)("Title") = ItemText
                            cboInvoiceType.Items.Clear()
                            cboInvoiceType.Items.Add(New cComboItem("", 0))
                            For Each DRW In tblInvoiceTypes.Rows
                                If IsDBNull(DRW("isForAPD")) OrElse Not DRW("isForAPD") Then cboInvoiceType.Items.Add(New cComboItem(DRW))
                            Next
                            cboInvoiceType.SelectedIndex = IDTemp
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Checks every rule and collects all failures into one message, so the user sees every problem
    ''' at once. It returns False after showing that message, or True with no dialog.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim okToSave As Boolean = True
        Dim errMessage As String = ""
        Dim tPercent As Decimal
        Dim mtpyPercent As Decimal
        Dim found As Boolean = False
        Dim mtpyfound As Boolean = False
        Dim Percent As Decimal

        Dim scale As String = ""
        Dim index As Integer = 0

        If Supplier Is Nothing Then
            okToSave = False
            errMessage &= "Δεν έχετε επιλέξει προμηθευτή." & vbCrLf
        End If
        If Trim(cboInvoiceType.Text).Length = 0 Then
            okToSave = False
            errMessage &= "Δεν έχετε επιλέξει ή πληκτρολογήσει το είδος παραστατικού." & vbCrLf
        Else
            ' The reserved APD title is rejected case-insensitively even when typed into the
            ' combo's text, since the list itself already excludes it.
            If Trim(LCase(cboInvoiceType.Text)).Equals(LCase(APDTypeTitle)) Then
                okToSave = False
                errMessage &= "Το είδος παραστατικού """ & Trim(cboInvoiceType.Text) & """ που πληκτρολογήσατε είναι δεσμευμένο και δεν μπορεί να χρησιμοποιηθεί." & vbCrLf
            End If
        End If
        If Trim(txtReceipt.Text).Length = 0 Then
            okToSave = False
            errMessage &= "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό." & vbCrLf
        End If
        If Trim(txtFPA.Text).Length = 0 Then
            okToSave = False
            errMessage &= "Το ποσό Φ.Π.Α. είναι κενό." & vbCrLf
        Else
            If CDec(Trim(txtFPA.Text)) < 0 Then
                okToSave = False
                errMessage &= "Το ποσό Φ.Π.Α. είναι αρνητικό." & vbCrLf
            ElseIf CDec(Trim(txtFPA.Text)) > MaxAmount Then
                okToSave = False
                errMessage &= "Το ποσό Φ.Π.Α. είναι υπερβολικά μεγάλο." & vbCrLf
            End If
        End If
        If Trim(txtAmount.Text).Length = 0 Then
            okToSave = False
            errMessage &= "Το συνολικό ποσό είναι κενό." & vbCrLf
        Else
            If CDec(Trim(txtAmount.Text)) < 0 Then
                okToSave = False
                errMessage &= "Το συνολικό ποσό είναι αρνητικό." & vbCrLf
            ElseIf CDec(Trim(txtAmount.Text)) > MaxAmount Then
                okToSave = False
                errMessage &= "Το συνολικό ποσό είναι υπερβολικά μεγάλο." & vbCrLf
            End If
        End If

        ' With a cumulator selected, a real child is required; the child's placeholder prompt has
        ' ID 0. Any selected code also needs an outcome type, checked by text so a typed value is
        ' accepted.
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                If CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
                    okToSave = False
                    errMessage &= "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
                End If
            End If
            If (Trim(cboOutcomeType.Text)).Length = 0 Then
                okToSave = False
                errMessage &= "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία." & vbCrLf
            End If
        End If

        ' The percentage text is parsed without its "%" sign. Zero is always allowed; any other
        ' value must equal an entry of TaxPercents exactly, so "20,00 %" passes only if 20 is
        ' listed. On failure the visible rates are listed with two decimals.
        If Trim(txtTaxPercent.Text).Length > 0 Then
            tPercent = CDec(Trim(txtTaxPercent.Text).Replace("%", ""))
            If tPercent <> 0 Then
                found = False
                For Each Percent In TaxPercents
                    If Percent = tPercent Then
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    okToSave = False
                    errMessage &= "Ο συντελεστής παρακράτησης φόρου δεν είναι αποδεκτός." & vbCrLf

                    scale = ""
                    For index = 0 To TaxPercents.Length - 1
                        If TaxVisibles(index) Then scale &= "  " & TaxPercents(index).ToString("0.00") & "% " & TaxLabels(index) & vbCrLf
                    Next
                    errMessage &= "  Θα πρέπει να έχει τιμή 0,0% ή μία από τις πιο κάτω τιμές:" _
                    & vbCrLf & scale & vbCrLf
                End If
            End If
        End If

        ' Same rule for MTPY: zero, or an exact match in MTPYPercents. On failure the visible MTPY
        ' rates are listed in percent format.
        If Trim(txtMTPYPercent.Text).Length > 0 Then
            mtpyPercent = CDec(Trim(txtMTPYPercent.Text).Replace("%", ""))
            scale = ""
            If mtpyPercent <> 0 Then
                mtpyfound = False
                For index = 0 To MTPYVisibles.Count - 1
                    If mtpyPercent = MTPYPercents(index) Then
                        mtpyfound = True
                        Exit For
                    End If
                Next
                If Not mtpyfound Then
                    okToSave = False
                    errMessage &= "Ο Μ.Τ.Π.Υ. πρέπει να έχει τιμή 0,0% ή μία από τις πιο κάτω τιμές:"
                    scale = ""
                    For index = 0 To MTPYPercents.Length - 1
                        If MTPYVisibles(index) Then scale &= "  " & (MTPYPercents(index) / 100).ToString("P") & vbCrLf
                    Next
                    errMessage &= vbCrLf & scale & vbCrLf
                End If
            End If
        End If

        If Not okToSave Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & errMessage, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return okToSave
    End Function

    ''' <summary>
    ''' Validates, asks for confirmation, sends every field to usp_SaveBill and, on success,
    ''' refreshes the lookups and either resets the form or reloads the saved bill. A positive id
    ''' returned by the procedure is the only sign of success.
    ''' </summary>
    Public Sub Save()
        Exc = ""
        ' Moving focus to the date fires the Leave handler of the field being edited, so its text
        ' is reformatted and the taxes are recalculated before validation reads it.
        DateBill.Focus()
        Try
            If Not FieldsValid() Then Exit Sub
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
            Exit Sub
        End If

        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο παραστατικό." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του παραστατικού." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        ' A zero total is allowed but needs a second confirmation.
        If CDec(Trim(txtAmount.Text)) = 0 Then
            If MsgBox("ΠΡΟΣΟΧΗ!" & vbCrLf & "Το ποσό του παραστατικού είναι μηδενικό." & vbCrLf & "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        Dim pIDBill As New VistaDBParameter("@idBill", VistaDBType.BigInt, 4, ParameterDirection.Input)
        Dim pIDSupplier As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, ParameterDirection.Input)
        Dim pInvoiceType As New VistaDBParameter("@InvoiceType", VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim pReceipt As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 20, ParameterDirection.Input)
        Dim pAmount As New VistaDBParameter("@Amount", VistaDBType.Money)
        Dim pFPA As New VistaDBParameter("@FPA", VistaDBType.Money)
        Dim pPaid As New VistaDBParameter("@isPaid", VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim pDate As New VistaDBParameter("@DateBill", VistaDBType.SmallDateTime)
        Dim pCur As New VistaDBParameter("@TaxPercent", VistaDBType.Decimal)
        Dim pTaxPurpose As New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, ParameterDirection.Input)
        Dim pMTPYPercent As New VistaDBParameter("@MTPYPercent", VistaDBType.Decimal)
        Dim pIKAEmployerPercent As New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Decimal)
        Dim pIKAEmployeePercent As New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Decimal)
        Dim pToCustSup As New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim pOutcomeType As New VistaDBParameter("@OutcomeType", VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim pCodeID As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, ParameterDirection.Input)

        Dim currTaxPurpose As TaxTypes = TaxTypes.Regular
        Dim idBill As Integer = 0

        Dim currAmount As Decimal = 0
        Dim currFPA As Decimal = 0
        Dim intTaxTypeSelected As Integer = 0
        Dim dblMTPYPercent As Decimal = 0
        Dim dblIKAEmployeePercent As Decimal = 0
        Dim dblIKAEmployerPercent As Decimal = 0
        Dim dblTaxPercent As Decimal = 0

        Try
            DateBill.Focus()

            ' The percentages are parsed again here; FieldsValid has already accepted them, and
            ' CalculateTaxes has turned any non-numeric text into zero.
            dblTaxPercent = CDec(Trim(txtTaxPercent.Text.Replace("%", "")))
            dblMTPYPercent = CDec(Trim(txtMTPYPercent.Text.Replace("%", "")))
            dblIKAEmployerPercent = CDec(Trim(txtIKAEmployerPercent.Text.Replace("%", "")))
            dblIKAEmployeePercent = CDec(Trim(txtIKAEmployeePercent.Text.Replace("%", "")))

            ' Maps the withholding rate to its TaxPurpose by matching the value rounded to two
            ' decimals. If no rate matches, including zero when zero is not listed, the purpose
            ' stays TaxTypes.Regular.
            For intCount As Integer = 0 To TaxPercents.Length - 1
                If TaxPercents(intCount) = CType(dblTaxPercent.ToString("0.00"), Decimal) Then
                    currTaxPurpose = TaxPurposes(intCount)
                    Exit For
                End If
            Next

            currAmount = CDec(Trim(txtAmount.Text.Replace("€", "")))
            currFPA = CDec(Trim(txtFPA.Text.Replace("€", "")))

            ' ToByte turns the checkbox state into the bit value the procedure expects.
            pPaid.Value = ToByte(chkPaid.Checked)
            pIDBill.Value = mIdBill
            pIDSupplier.Value = Supplier.Tag
            pInvoiceType.Value = Trim(cboInvoiceType.Text)
            pReceipt.Value = GreekCharToASCII(Trim(txtReceipt.Text))
            ' Formatting with "0.00" and parsing back rounds money and percentages to two
            ' decimals, so 12.3456 is sent as 12.35.
            pAmount.Value = CDec(currAmount.ToString("0.00"))
            pFPA.Value = CDec(currFPA.ToString("0.00"))
            pDate.Value = DateBill.Value

            pCur.Value = CDec(dblTaxPercent.ToString("0.00"))
            pTaxPurpose.Value = currTaxPurpose

            pMTPYPercent.Value = CDec(dblMTPYPercent.ToString("0.00"))

            pIKAEmployerPercent.Value = CDec(dblIKAEmployerPercent.ToString("0.00"))

            pIKAEmployeePercent.Value = CDec(dblIKAEmployeePercent.ToString("0.00"))

            pToCustSup.Value = ToByte(chkToSupCustReport.Checked)

            ' Stores the child's code when a cumulator is chosen and the code itself otherwise.
            ' LoadBill reverses this through CumulateTo. With no code, 0 and an empty outcome type
            ' are sent.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
                If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    pCodeID.Value = CType(cboChild.SelectedItem, cComboItem).ID
                Else
                    pCodeID.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                End If
                pOutcomeType.Value = Trim(cboOutcomeType.Text)
            Else
                pCodeID.Value = 0
                pOutcomeType.Value = ""
            End If

            cmdSP.Parameters.AddRange(New VistaDBParameter() {pIDBill, pIDSupplier, _
                pInvoiceType, pReceipt, _
                pAmount, pFPA, pDate, pPaid, pCur, pTaxPurpose, _
                pMTPYPercent, _
                pIKAEmployerPercent, _
                pIKAEmployeePercent, pToCustSup, pCodeID, pOutcomeType})
            cmdSP.CommandText = "usp_SaveBill"
            Conn.Open()
            ' Validation runs again once the connection is open. Exit Sub still passes through
            ' Finally, which closes the connection and clears the parameters.
            If Not FieldsValid() Then Exit Sub
            ' For a new bill @idBill is 0 and the procedure returns the new id; for an edit it
            ' returns the edited bill's id.
            idBill = cmdSP.ExecuteScalar
            If idBill > 0 Then
                If mFormState = FormStates.CreateNew Then
                    LogUserAction(UserActions.NewBill, "ΠΑΡΑΣ/ΚΟ: " & idBill & ", " & GreekCharToASCII(Trim(txtReceipt.Text)) & ", " & txtAmount.Text, False)
                Else
                    LogUserAction(UserActions.EditBill, "ΠΑΡΑΣ/ΚΟ " & idBill & ", " & GreekCharToASCII(Trim(txtReceipt.Text)) & ", " & txtAmount.Text, False)
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        Else
            ' The lookups are reloaded after every successful save so that the combos are rebuilt
            ' from the data as it now stands. A new bill then leaves the form ready for the next
            ' entry; an edit reloads the saved bill by the returned id.
            Select Case idBill
                Case Is > 0
                    If mFormState = FormStates.CreateNew Then
                        If Not (fSuppliers Is Nothing) Then fSuppliers.SetSupplierAsUsed(Supplier.Tag)
                        GetLookupData()
                        PopulateCombos()
                        CreateNew()
                    Else
                        If Not (fBills Is Nothing) Then fBills.UpdateBill(mIdBill)
                        GetLookupData()
                        PopulateCombos()
                        LoadBill(FormStates.Edit, idBill, mGridRow)
                    End If
                    DateBill.Focus()
                    MsgBox("Η καταχώρηση του παραστατικού ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Επιτυχία")
                Case Else
                    LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα", "")
                    MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns any non-numeric amount or percentage field into a formatted zero, parses all six
    ''' values and passes them to clsTaxCalculator. The computed withholding, MTPY and IKA amounts
    ''' are then shown in the labels. It runs after LoadBill and whenever an amount or percentage
    ''' field loses focus.
    ''' </summary>
    Private Sub CalculateTaxes()
        Dim currTotalAmount As Decimal = 0
        Dim currFPA As Decimal = 0
        Dim currTaxAmount As Decimal = 0
        Dim currMTPYAmount As Decimal = 0
        Dim TaxCalculator As clsTaxCalculator

        Dim TaxPercent As Decimal = 0
        Dim MTPYPercent As Decimal = 0
        Dim IKAEmployerPercent As Decimal = 0
        Dim IKAEmployeePercent As Decimal = 0

        TaxCalculator = Nothing
        Exc = ""
        Try
            ' Each field is first stripped of its "€" or "%" sign, so that text such as "12,50 €"
            ' counts as numeric while garbage is replaced by zero.
            If Not IsNumeric(Trim(txtAmount.Text.Replace("€", ""))) Then txtAmount.Text = CDec(0).ToString("C")
            If Not IsNumeric(Trim(txtFPA.Text.Replace("€", ""))) Then txtFPA.Text = CDec(0).ToString("C")

            If Not IsNumeric(Trim(txtTaxPercent.Text).Replace("%", "")) Then txtTaxPercent.Text = CDec(0).ToString("p")
            If Not IsNumeric(Trim(txtMTPYPercent.Text).Replace("%", "")) Then txtMTPYPercent.Text = CDec(0).ToString("p")
            If Not IsNumeric(Trim(txtIKAEmployerPercent.Text).Replace("%", "")) Then txtIKAEmployerPercent.Text = CDec(0).ToString("p")
            If Not IsNumeric(Trim(txtIKAEmployeePercent.Text).Replace("%", "")) Then txtIKAEmployeePercent.Text = CDec(0).ToString("p")

            currTotalAmount = CDec(Trim(txtAmount.Text.Replace("€", "")))
            If Trim(txtFPA.Text).Length > 0 Then
                currFPA = CDec(Trim(txtFPA.Text.Replace("€", "")))
            End If

            TaxPercent = CDec(Trim(txtTaxPercent.Text.Replace("%", "")))
            MTPYPercent = CDec(Trim(txtMTPYPercent.Text.Replace("%", "")))
            IKAEmployeePercent = CDec(Trim(txtIKAEmployeePercent.Text.Replace("%", "")))
            IKAEmployerPercent = CDec(Trim(txtIKAEmployerPercent.Text.Replace("%", "")))

            TaxCalculator = New clsTaxCalculator(currTotalAmount, currFPA, _
                                                 TaxPercent, MTPYPercent, _
                                                 IKAEmployerPercent, IKAEmployeePercent)

            TaxCalculator.CalculateTaxes()

            lblMTPYAmount.Text = TaxCalculator.MTPYTotal.ToString("C")
            lblIKAEmployerAmount.Text = TaxCalculator.IKAEmployerAmount.ToString("C")
            lblIKAEmployeeAmount.Text = TaxCalculator.IKAEmployeeAmount.ToString("C")

            If TaxCalculator.TaxAmount > 0 Then
                lblTaxAmount.Text = TaxCalculator.TaxAmount.ToString("C")
            Else
                lblTaxAmount.Text = TaxCalculator.TaxAmount.ToString("C")
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Takes a supplier row in the layout LoadBill builds. Text is the category, and SubItems 1 to
    ''' 3 are the title, AFM and DOY shown in the label.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        Supplier = LST
        lblSupplier.Text = Supplier.Text _
                            & ": " & Supplier.SubItems(1).Text _
                            & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text _
                            & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
    End Sub

    ''' <summary>
    ''' On focus the currency sign is removed so the user edits a plain number; Leave adds the
    ''' formatting back and recalculates.
    ''' </summary>
    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    ''' <summary>
    ''' Enter moves through the fields in the order amount, FPA, tax percent, MTPY, IKA employer.
    ''' </summary>
    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            txtFPA.Focus()
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
        CalculateTaxes()
    End Sub

    ''' <summary>
    ''' A pinned date also cannot be edited, and ClearFields leaves it unchanged between entries.
    ''' </summary>
    Private Sub chkPersistDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPersistDate.CheckedChanged
        DateBill.Enabled = Not chkPersistDate.Checked
    End Sub

    ''' <summary>
    ''' Only one suppliers form is kept. An open one is pointed back at this form through Opener and
    ''' brought to the front, instead of a second one being created.
    ''' </summary>
    Private Sub btnSuppliers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuppliers.Click
        If fSuppliers Is Nothing Then
            fSuppliers = New frmSuppliers(Me)
            fSuppliers.StartPosition = FormStartPosition.CenterScreen
            fSuppliers.MdiParent = fMain
            fSuppliers.Show()
        Else
            fSuppliers.Opener = Me
            fSuppliers.Activate()
        End If
    End Sub

    Private Sub txtFPA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPA.GotFocus
        txtFPA.Text = Trim(txtFPA.Text.Replace("€", ""))
    End Sub

    Private Sub txtFPA_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFPA.KeyUp
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            txtTaxPercent.Focus()
        End If
    End Sub

    Private Sub txtFPA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPA.Leave
        ShowEuro(txtFPA)
        CalculateTaxes()
    End Sub

    Private Sub txtTaxPercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.GotFocus
        txtTaxPercent.Text = Trim(txtTaxPercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtTaxPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTaxPercent.KeyUp
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            txtMTPYPercent.Focus()
        End If
    End Sub

    Private Sub txtTaxPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.Leave
        ShowPercent(txtTaxPercent)
        CalculateTaxes()
    End Sub

    Private Sub txtMTPYPercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMTPYPercent.GotFocus
        txtMTPYPercent.Text = Trim(txtMTPYPercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtMTPYPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMTPYPercent.KeyUp
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            txtIKAEmployerPercent.Focus()
        End If
    End Sub

    Private Sub txtMTPYPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMTPYPercent.Leave
        ShowPercent(txtMTPYPercent)
        CalculateTaxes()
    End Sub

    Private Sub txtIKAEmployeePercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIKAEmployeePercent.GotFocus
        txtIKAEmployeePercent.Text = Trim(txtIKAEmployeePercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtIKAEmployeePercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIKAEmployeePercent.KeyUp
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            txtTaxPercent.Focus()
        End If
    End Sub

    Private Sub txtIKAEmployeePercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIKAEmployeePercent.Leave
        ShowPercent(txtIKAEmployeePercent)
        CalculateTaxes()
    End Sub

    ''' <summary>
    ''' Rebuilds the dependent combos whenever the budget code changes. A cumulator fills cboChild
    ''' with its codes after a prompt item of ID 0, and a plain code fills cboOutcomeType with its
    ''' outcome types. The blank code disables both.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        If IsPopulating Then Exit Sub

        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        cboChild.Enabled = False
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                Dim Cumulator As cComboItem
                Dim DRW As DataRow
                Dim CBI As cComboItem

                Cumulator = cboBudgetCodes.SelectedItem
                DRW = Nothing
                CBI = Nothing

                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
                ' Children are the codes whose CumulateTo equals the cumulator's idDrawingBudget,
                ' sorted by title.
                For Each DRW In tblCodes.Select("CumulateTo=" & Cumulator.ID, "Title ASC")
                    CBI = New cComboItem
                    CBI.ID = DRW("idDrawingBudget")
                    CBI.Amount = DRW("ForecastRest")
                    CBI.Text = DRW("BudgetCode") & ": " & DRW("Title")
                    CBI.Title = DRW("BudgetCode") & ": " & DRW("Title")
                    CBI.IsCumulator = False
                    cboChild.Items.Add(CBI)
                Next
                ' Selecting the prompt fires cboChild_SelectedIndexChanged with ID 0, which
                ' empties and disables cboOutcomeType until a real child is chosen.
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True
            Else
                Dim DRW As DataRow
                Dim CBI As cComboItem
                Dim parentBudgetCode As cComboItem

                parentBudgetCode = cboBudgetCodes.SelectedItem
                DRW = Nothing
                CBI = Nothing
                For Each DRW In tblOutcomeTypes.Select("idDrawingBudget=" & parentBudgetCode.ID, "Title ASC")
                    CBI = New cComboItem(DRW)
                    cboOutcomeType.Items.Add(CBI)
                Next
                cboOutcomeType.Enabled = True
            End If
        Else
            cboOutcomeType.Enabled = False
            cboChild.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills cboOutcomeType with the outcome types of the chosen child code, after a blank item.
    ''' The prompt item of ID 0 disables the combo instead.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged
        If IsPopulating Then Exit Sub

        cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            Dim Child As cComboItem
            Dim DRW As DataRow
            Dim CBI As cComboItem

            Child = cboChild.SelectedItem
            DRW = Nothing
            CBI = Nothing

            For Each DRW In tblOutcomeTypes.Select("idDrawingBudget=" & Child.ID)
                CBI = New cComboItem(DRW)
                cboOutcomeType.Items.Add(CBI)
            Next
            cboOutcomeType.Enabled = True
        Else
            cboOutcomeType.Enabled = False
        End If

    End Sub
End Class
