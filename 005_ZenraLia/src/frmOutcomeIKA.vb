' Records a payment warrant (an outcome) for a fixed amount given at construction, and a linked
' statement created by usp_CreateIKAStatement, from an MDI child form. Init runs from the
' constructor and loads budget codes, cumulator headings, invoice types and outcome types from one
' stored procedure into cached tables. PopulateCombos and the two selection handlers turn those
' tables into cascading combo boxes and show the remaining balance of the chosen code. The
' supplier comes in through InitSupplier or SetSupplier. Save validates the fields, asks the user
' to confirm, creates the warrant and then the statement on the shared connection and commands,
' and offers to open both reports.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmOutcomeIKA

    ''' <summary>
    ''' Cached result sets from usp_GetOutcomeLookups, filled once by Init and only read afterwards
    ''' by the combo-filling code.
    ''' </summary>
    Private tblOutcomeTypes As DataTable
    Private tblInvoiceTypes As DataTable
    Private tblCumulators As DataTable
    Private tblCodes As DataTable

    ''' <summary>
    ''' Latest DateOutcome already stored, passed to CompareDates as the lower bound for the new
    ''' date; it is re-read inside Save just before the insert.
    ''' </summary>
    Private PrevDate
    ''' <summary>
    ''' Stays Nothing on every path, so CompareDates gets no upper bound.
    ''' </summary>
    Private NextDate
    ''' <summary>
    ''' True while PopulateCombos refills the combos, so the SelectedIndexChanged handlers return at
    ''' once instead of cascading on half-built lists.
    ''' </summary>
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Holds the supplier id in Tag, the category in Text and title, AFM and DOY in SubItems 1 to
    ''' 3; Nothing means no supplier is chosen, which FieldsValid rejects.
    ''' </summary>
    Private Supplier As ListViewItem
    Private TXT As New clsAmoutText
    ''' <summary>
    ''' Amount fixed by the caller; Save stores this value and checks it against the balance, not
    ''' whatever txtAmount shows.
    ''' </summary>
    Private mAmount As Decimal
    ''' <summary>
    ''' Set after a successful save so a second Save on the same form is refused instead of creating
    ''' a duplicate warrant.
    ''' </summary>
    Private OutcomeSaved As Boolean

    Public Sub New(ByVal Amount As Decimal)

        mAmount = Amount
        ' Init touches only data objects, not controls, so it can run before InitializeComponent;
        ' the cached tables are then ready when Load fills the combos.
        Init()

        InitializeComponent()

    End Sub

    Private Sub frmOutcomeIKA_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Registers this form as the active one before ButtonStates refreshes the toolbar for it.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmOutcomeIKA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (LoadedForms.Count > 0) Then
            ' The key must match the one used in LoadedForms.Add during Load.
            RemoveForm("fOutcomeIKA")
        End If
        Deactivating()
        ' Clearing the global reference lets the next request create a fresh instance.
        fOutcomeIKA = Nothing
    End Sub

    Private Sub frmOutcomeIKA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fOutcomeIKA")

        Me.Text = "Ένταλμα πληρωμής για την απόδοση κρατήσεων Ι.Κ.Α. - Ε.Τ.Α.Μ."

        ' Order matters: ClearFields sets SelectedIndex = 0 on every combo, which needs the blank
        ' first item that PopulateCombos adds.
        PopulateCombos()

        ClearFields()

        ' Overwrites the 0.00 that ClearFields just wrote, so the form shows the fixed amount and
        ' its wording in words.
        txtAmount.Text = mAmount.ToString("C")
        lblAmountText.Text = TXT.LongToEuroFullText(mAmount, EuroTextFormats.FirstPerson)

    End Sub

    ''' <summary>
    ''' Looks up one supplier by id and builds the same ListViewItem layout that SetSupplier
    ''' expects.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)

        Dim rwSupplier As DataRow = Nothing
        Exc = ""
        Try
            Supplier = New ListViewItem
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            ' The category title comes from a correlated subquery, so a supplier without a
            ' matching category still returns a row, just with no category value.
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier
            Conn.Open()
            adGen.Fill(dsGen, "supplier")
            ' Anything other than exactly one row counts as not found: Supplier is cleared and the
            ' label emptied, so FieldsValid will block saving.
            If dsGen.Tables("supplier").Rows.Count = 1 Then
                rwSupplier = dsGen.Tables("supplier").Rows(0)
                Supplier.Tag = IDSupplier
                Supplier.Text = rwSupplier("Category")
                Supplier.SubItems.Add(rwSupplier("Title"))
                Supplier.SubItems.Add(rwSupplier("AFM"))
                Supplier.SubItems.Add(rwSupplier("DOY"))
                ' SubItems(0) of a ListViewItem is its own Text, so the three added values sit at
                ' indexes 1, 2 and 3.
                lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
            Else
                Supplier = Nothing
                lblSupplier.Text = ""
            End If
        Catch ex As Exception
            Exc = ex.Message
            ' A failed lookup leaves no supplier selected instead of a partly filled item.
            Supplier = Nothing
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Loads the lookup tables for the current budget and the latest stored warrant date.
    ''' </summary>
    Private Sub Init()

        Dim pBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)

        Exc = ""
        Try
            ClearDataset()

            pBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(pBudget)

            cmdSP.CommandText = "usp_GetOutcomeLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure returns four result sets, and they are named by position, so its
            ' output order must stay codes, invoice types, outcome types, cumulators or every
            ' table reference below will point at the wrong data.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cums"

            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")
            tblCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")

            ' Parameters are cleared here and again in Finally, so the shared cmdSP never carries
            ' @idBudget into the next call, whether this step succeeds or fails.
            cmdSP.Parameters.Clear()

            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            ' Runs on the connection opened above; the result is Nothing or DBNull when no warrant
            ' exists yet, and CompareDates receives it as is.
            PrevDate = cmdTXT.ExecuteScalar
            NextDate = Nothing

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Public Sub SetSupplier(ByVal LST As ListViewItem)

        Supplier = LST
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text

    End Sub

    ''' <summary>
    ''' Resets the entry fields to a new-warrant state; txtAmount and lblAmountText are written
    ''' again by Load afterwards.
    ''' </summary>
    Private Sub ClearFields()

        ButtonStates()
        txtAmount.Text = 0D.ToString("0.00")
        txtReceipt.Text = ""
        cboBudgetCodes.SelectedIndex = 0
        cboInvoiceType.SelectedIndex = 0
        cboOutcomeType.SelectedIndex = 0
        cboBudgetCodes.Text = ""
        cboInvoiceType.Text = ""
        cboOutcomeType.Text = ""
        lblSupplier.Text = ""
        txtComments.Text = ""
        cboChild.Items.Clear()
        cboChild.Enabled = False
        cboOutcomeType.Enabled = False
        ' When working outside the budget year, both dates default to December 31 of that year, so
        ' they pass the year check in FieldsValid; otherwise they default to today.
        If Date.Now.Year <> Organization.Budget.BudgetYear Then
            DateOutcome.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            DateBill.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        Else
            DateOutcome.Value = Date.Now
            DateBill.Value = Date.Now
        End If

        DateBill.Enabled = True
        ' The bill date starts unchecked, which means Save sends DBNull and FieldsValid skips the
        ' bill-date comparison.
        DateBill.Checked = False
        Supplier = Nothing
        OutcomeSaved = False

    End Sub

    ''' <summary>
    ''' Rebuilds the budget-code and invoice-type combos from the cached tables; each list starts
    ''' with a blank item of ID 0, which the validation and handlers treat as no choice.
    ''' </summary>
    Private Sub PopulateCombos()

        Dim rwOutcomeType As DataRow = Nothing
        Dim cbiOutcomeType As cComboItem = Nothing
        Dim rwCodesAndCumulators As DataRow() = Nothing
        Exc = ""
        Try
            IsPopulating = True
            cboBudgetCodes.Items.Clear()
            cboInvoiceType.Items.Clear()
            cboOutcomeType.Items.Clear()

            cboBudgetCodes.Text = ""
            cboInvoiceType.Text = ""
            cboOutcomeType.Text = ""

            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboInvoiceType.Items.Add(New cComboItem("", 0))
            cboOutcomeType.Items.Add(New cComboItem("", 0))

            ' Codes with CumulateTo = 0 are stand-alone headings and are listed directly, sorted
            ' by title, with their ForecastRest as the available balance.
            rwCodesAndCumulators = tblCodes.Select("CumulateTo=0", "Title ASC")
            For Each rwOutcomeType In rwCodesAndCumulators
                cbiOutcomeType = New cComboItem
                cbiOutcomeType.ID = rwOutcomeType("idDrawingBudget")
                cbiOutcomeType.Amount = rwOutcomeType("ForecastRest")
                cbiOutcomeType.Text = rwOutcomeType("BudgetCode") & ": " & rwOutcomeType("Title")
                cbiOutcomeType.IsCumulator = False
                cboBudgetCodes.Items.Add(cbiOutcomeType)
            Next

            ' Cumulator headings follow the stand-alone codes; their Amount is 0 and IsCumulator
            ' is True, so choosing one opens cboChild for the real subcategory and balance.
            For Each rwOutcomeType In tblCumulators.Rows
                cbiOutcomeType = New cComboItem
                cbiOutcomeType.ID = rwOutcomeType("idDrawingBudget")
                cbiOutcomeType.Text = rwOutcomeType("BudgetCode") & ": " & rwOutcomeType("Title")
                cbiOutcomeType.Amount = 0
                cbiOutcomeType.IsCumulator = True
                cboBudgetCodes.Items.Add(cbiOutcomeType)
            Next

            For Each rwOutcomeType In tblInvoiceTypes.Rows
                ' Invoice types flagged isForAPD are left out of this form.
                If Not rwOutcomeType("isForAPD") Then
                    cboInvoiceType.Items.Add(New cComboItem(rwOutcomeType))
                End If
            Next

            cboBudgetCodes.SelectedIndex = 0
            cboInvoiceType.SelectedIndex = 0
            cboOutcomeType.SelectedIndex = 0

            IsPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Runs every check and collects all failures into one message instead of stopping at the
    ''' first, then shows that message once and returns the combined result.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim rslt As Boolean = True
        Dim msg As String = ""
        ' Date ordering against PrevDate is delegated to CompareDates; its Result seeds rslt and
        ' its Message is always appended, even when empty.
        Dim resDates As clsCompareResult = CompareDates(DateOutcome.Value, PrevDate, NextDate, FormStates.CreateNew, Purposes.OUTCOME, Nothing)

        rslt = resDates.Result
        msg &= resDates.Message & vbCrLf

        If Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
            rslt = False
            msg &= "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        End If
        If DateBill.Checked Then
            ' Only the date parts are compared, so a bill dated the same day as the warrant passes
            ' whatever the time of day.
            If DateOutcome.Value.Date < DateBill.Value.Date Then
                rslt = False
                msg &= "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbCrLf
            End If
        End If

        ' ID 0 is the blank first item. For a cumulator heading a subcategory is also required,
        ' where ID 0 is the prompt item at the top of cboChild.
        If (CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0) Then
            rslt = False
            msg &= "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbCrLf
        ElseIf (CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator = True AndAlso CType(cboChild.SelectedItem, cComboItem).ID = 0) Then
            rslt = False
            msg &= "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
        End If

        ' The outcome-type and invoice-type combos accept typed text, so only a non-blank Text is
        ' required, not a listed item.
        If Trim(cboOutcomeType.Text).Length = 0 Then
            rslt = False
            msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία." & vbCrLf
        End If
        If Supplier Is Nothing Then
            rslt = False
            msg &= "Δεν έχετε επιλέξει προμηθευτή." & vbCrLf
        End If
        If Trim(cboInvoiceType.Text).Length = 0 Then
            rslt = False
            msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει το είδος παραστατικού." & vbCrLf
        End If
        If Trim(txtReceipt.Text).Length = 0 Then
            rslt = False
            msg &= "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό." & vbCrLf
        End If
        If rslt = False Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return rslt

    End Function

    ''' <summary>
    ''' Validates, confirms and stores the warrant and its statement, then updates the cached
    ''' balance and related open forms.
    ''' </summary>
    Public Sub Save()

        If OutcomeSaved Then
            MsgBox("Η δήλωση έχει ήδη καταχωρηθεί", MsgBoxStyle.Exclamation, "Ακύρωση ενέργειεας")
            Exit Sub
        End If

        Dim lOutcome As Long = 0
        Dim IkaStatementID As Integer = 0

        Dim pBudget As VistaDBParameter
        Dim pIdOutcome As VistaDBParameter
        Dim pIdBill As VistaDBParameter
        Dim pAmount As VistaDBParameter
        Dim pFPA As VistaDBParameter
        Dim pIdUser As VistaDBParameter
        Dim pAmountText As VistaDBParameter
        Dim pDateOutcome As VistaDBParameter
        Dim pDateBill As VistaDBParameter
        Dim pComments As VistaDBParameter
        Dim pOutcomeType As VistaDBParameter
        Dim pIdDrawingBudget As VistaDBParameter
        Dim pIdSupplier As VistaDBParameter
        Dim pInvoiceType As VistaDBParameter
        Dim pReceipt As VistaDBParameter
        Dim pTaxPercent As VistaDBParameter
        Dim pTaxAmount As VistaDBParameter
        Dim pTaxComments As VistaDBParameter
        Dim pTaxPurpose As VistaDBParameter

        Dim pMTPYPercent As VistaDBParameter
        Dim pMTPYStampPercent As VistaDBParameter
        Dim pMTPYOGAPercent As VistaDBParameter
        Dim pIKAEmployerPercent As VistaDBParameter
        Dim pIKAEmployeePercent As VistaDBParameter

        Dim pMTPYAmount As VistaDBParameter
        Dim pMTPYStampAmount As VistaDBParameter
        Dim pMTPYOGAAmount As VistaDBParameter
        Dim pIKAEmployerAmount As VistaDBParameter
        Dim pIKAEmployeeAmount As VistaDBParameter
        Dim pToCustSup As VistaDBParameter

        Dim Price As Decimal = 0.0

        Exc = ""
        Try
            If Not FieldsValid() Then
                Exit Sub
            End If
            ' cboChild is enabled only when a cumulator heading is selected, so Price is the
            ' balance of the subcategory in that case and of the heading otherwise.
            If (cboChild.Enabled) Then
                Price = CType(cboChild.SelectedItem, cComboItem).Amount
            Else
                Price = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub

        ElseIf mAmount > Price Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbCrLf & vbCrLf & _
                      "ΠΡΟΣΟΧΗ!" & vbCrLf & _
                      "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbCrLf & vbCrLf & _
                      "Θέλετε οποσδήποτε να το καταχωρήσετε;", _
                       MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If

        Else
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        ' Reads the text box, not mAmount; a zero amount needs an extra confirmation.
        If CDec(Trim(txtAmount.Text)) = 0 Then
            If MsgBox("ΠΡΟΣΟΧΗ!" & vbCrLf & _
                          "Το ποσό του εντάλματος είναι μηδενικό." & vbCrLf & _
                          "Θέλετε οποσδήποτε να το καταχωρήσετε;", _
                           MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        pBudget = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        pIdOutcome = New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)

        pIdBill = New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1)
        ' Size arguments cap text lengths, for example 20 characters for the receipt number.
        pOutcomeType = New VistaDBParameter("@OutcomeType", VistaDBType.NChar, 100, 1)
        pIdDrawingBudget = New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        pIdSupplier = New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        pInvoiceType = New VistaDBParameter("@InvoiceType", VistaDBType.NChar, 100, 1)
        pReceipt = New VistaDBParameter("@Receipt", VistaDBType.NChar, 20, 1)
        pAmount = New VistaDBParameter("@Amount", VistaDBType.Money)
        pFPA = New VistaDBParameter("@FPA", VistaDBType.Money)
        pIdUser = New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        pAmountText = New VistaDBParameter("@AmountText", VistaDBType.NChar, 150, 1)
        pDateOutcome = New VistaDBParameter("@DateOutcome", VistaDBType.DateTime)
        pDateBill = New VistaDBParameter("@DateBill", VistaDBType.DateTime)
        pComments = New VistaDBParameter("@Comments", VistaDBType.NChar, 150, 1)

        pTaxPercent = New VistaDBParameter("@TaxPercent", VistaDBType.Decimal)
        pTaxAmount = New VistaDBParameter("@TaxAmount", VistaDBType.Money)
        pTaxComments = New VistaDBParameter("@TaxComments", VistaDBType.NChar, 150, 1)
        pTaxPurpose = New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, 1)

        pMTPYPercent = New VistaDBParameter("@MTPYPercent", VistaDBType.Decimal)
        pMTPYStampPercent = New VistaDBParameter("@MTPYStampPercent", VistaDBType.Decimal)
        pMTPYOGAPercent = New VistaDBParameter("@MTPYOGAPercent", VistaDBType.Decimal)
        pIKAEmployerPercent = New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Decimal)
        pIKAEmployeePercent = New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Decimal)

        pMTPYAmount = New VistaDBParameter("@MTPYAmount", VistaDBType.Money)
        pMTPYStampAmount = New VistaDBParameter("@MTPYStampAmount", VistaDBType.Money)
        pMTPYOGAAmount = New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Money)
        pIKAEmployerAmount = New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Money)
        pIKAEmployeeAmount = New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Money)

        pToCustSup = New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1)

        Try
            DateOutcome.Focus()

            pBudget.Value = Organization.Budget.IdBudget
            ' @idOutcome is not part of the insert call; it is used for the statement call once
            ' the new warrant id is known.
            pIdOutcome.Value = 0
            pOutcomeType.Value = Trim(cboOutcomeType.Text)

            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                pIdDrawingBudget.Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                pIdDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If
            pIdSupplier.Value = Supplier.Tag

            pInvoiceType.Value = Trim(cboInvoiceType.Text)
            ' The receipt number passes through GreekCharToASCII before storage.
            pReceipt.Value = GreekCharToASCII(Trim(txtReceipt.Text))
            ' Formatting with "0.00" and parsing back rounds to two decimals, for example 150.456
            ' becomes 150.46; the same rounded value is later taken off the cached balance.
            pAmount.Value = CDec(mAmount.ToString("0.00"))
            ' Tax, MTPY and employer/employee percentages and amounts are all sent as zero, so the
            ' warrant carries only the gross amount.
            pFPA.Value = 0
            pTaxPercent.Value = 0
            pTaxAmount.Value = 0
            pTaxPurpose.Value = TaxTypes.Regular
            pTaxComments.Value = ""

            pMTPYPercent.Value = 0
            pMTPYStampPercent.Value = 0
            pMTPYOGAPercent.Value = 0
            pIKAEmployerPercent.Value = 0
            pIKAEmployeePercent.Value = 0

            pMTPYAmount.Value = 0
            pMTPYStampAmount.Value = 0
            pMTPYOGAAmount.Value = 0
            pIKAEmployerAmount.Value = 0
            pIKAEmployeeAmount.Value = 0

            pToCustSup.Value = 1

            pIdUser.Value = LoggedUser.IdUser

            pAmountText.Value = TXT.LongToEuroFullText(mAmount, EuroTextFormats.FirstPerson)
            pComments.Value = Trim(txtComments.Text)

            pDateOutcome.Value = DateOutcome.Value
            If DateBill.Checked Then
                pDateBill.Value = DateBill.Value
            Else
                pDateBill.Value = DBNull.Value
            End If
            pIdBill.Value = 0

            cmdSP.Parameters.AddRange(New VistaDBParameter() {pBudget, pIdBill, pOutcomeType, pIdDrawingBudget, pIdSupplier, _
                                                               pInvoiceType, pReceipt, pAmount, pFPA, pIdUser, _
                                                               pAmountText, pDateOutcome, pDateBill, pComments, _
                                                               pTaxPurpose, pTaxPercent, pTaxAmount, pTaxComments, _
                                                               pMTPYPercent, pMTPYStampPercent, pMTPYOGAPercent, pIKAEmployerPercent, pIKAEmployeePercent, _
                                                               pMTPYAmount, pMTPYStampAmount, pMTPYOGAAmount, pIKAEmployerAmount, pIKAEmployeeAmount, _
                                                               pToCustSup})
            cmdSP.CommandText = "usp_CreateOutcomeInvoice"

            ' The latest date is read again with the connection open and the fields re-validated,
            ' so a warrant stored elsewhere since the first check is taken into account; Exit Sub
            ' still runs Finally, which closes the connection.
            Conn.Open()
            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            PrevDate = cmdTXT.ExecuteScalar
            NextDate = Nothing
            If Not FieldsValid() Then
                Exit Sub
            End If

            ' The procedure returns the new warrant id; a value of 0 or less skips the statement
            ' call and the action log.
            lOutcome = cmdSP.ExecuteScalar

            pTaxPurpose.Value = TaxTypes.Regular
            If lOutcome > 0 Then
                ' The shared cmdSP is reused with only budget, warrant id and tax purpose for the
                ' second procedure, so the insert parameters must be cleared first.
                cmdSP.Parameters.Clear()
                cmdSP.Parameters.Add(pBudget)
                cmdSP.Parameters.Add(pIdOutcome)
                cmdSP.Parameters.Add(pTaxPurpose)
                pIdOutcome.Value = lOutcome
                cmdSP.CommandText = "usp_CreateIKAStatement"
                IkaStatementID = cmdSP.ExecuteScalar()
                LogUserAction(UserActions.NewOutcome, "ΕΝΤΑΛΜΑ " & lOutcome & ", " & DateOutcome.Value.ToString(FormatDateSimple) & ", " & mAmount.ToString("C"), False)
                LogUserAction(UserActions.NewIKAStatement, "ΚΑΤΑΣΤΑΣΗ ΑΠΟΔΟΣΗΣ ΚΡΑΤΗΣΕΩΝ Ι.Κ.Α. " & IkaStatementID & ", " & DateOutcome.Value.ToString(FormatDateSimple) & ", " & mAmount.ToString("C"), False)
            End If

            ' Lowers the cached balance of the chosen heading or subcategory, since the lookup
            ' tables are not reloaded after saving.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                ' For example a balance of 500 minus an amount of 150.46 leaves 349.54 shown as
                ' available until the lookups are loaded again.
                CType(cboChild.SelectedItem, cComboItem).Amount -= CDec(mAmount.ToString("0.00"))
            Else
                CType(cboBudgetCodes.SelectedItem, cComboItem).Amount -= CDec(mAmount.ToString("0.00"))
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Finally closes the shared connection and clears the parameters on every path,
            ' including the early Exit Sub after the second validation.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Runs only when no exception occurred. The supplier is marked as used in the
            ' suppliers form only if a warrant id came back, while OutcomeSaved is set in either
            ' case.
            If lOutcome > 0 AndAlso Not fSuppliers Is Nothing Then fSuppliers.SetSupplierAsUsed(Supplier.Tag)
            If Not fIKA Is Nothing Then fIKA.LoadStatements()
            OutcomeSaved = True
            If MsgBox("Η καταχώρηση του εντάλματος πληρωμής και της δήλωσης απόδοσης κρατήσεων Ι.Κ.Α. - Ε.Τ.Α.Μ. ολοκληρώθηκε επιτυχώς." & vbCrLf & _
                      "Θέλετε να γίνει προβολή και των δύο τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                ' Each report form is a single global instance and is opened only if none is
                ' already open, so an open report window is not replaced.
                If fReportView Is Nothing Then
                    fReportView = New frmReportView(lOutcome, frmReportView.ReportTypes.Outcome)
                    fReportView.StartPosition = FormStartPosition.CenterScreen
                    fReportView.MdiParent = fMain
                    fReportView.Show()
                End If
                If fIKAStatementReport Is Nothing Then
                    fIKAStatementReport = New frmIKAStatementReport(IkaStatementID)
                    fIKAStatementReport.StartPosition = FormStartPosition.CenterScreen
                    fIKAStatementReport.MdiParent = fMain
                    fIKAStatementReport.Show()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cascades the budget-code choice: a cumulator fills cboChild with its subcategories, a
    ''' stand-alone code shows its balance and fills the outcome types, and the blank item disables
    ''' both dependent combos.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        Dim rwOutcomeType As DataRow = Nothing
        Dim rwCumulator As DataRow = Nothing
        Dim cbiOutcomeType As cComboItem = Nothing
        Dim cbiCumulator As cComboItem = Nothing

        ' Skipped during PopulateCombos, whose SelectedIndex = 0 would otherwise run this cascade
        ' on a partly filled list.
        If IsPopulating Then Exit Sub

        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                cbiCumulator = CType(cboBudgetCodes.SelectedItem, cComboItem)
                rwCumulator = Nothing
                cbiOutcomeType = Nothing
                ' The prompt item has ID 0, which FieldsValid treats as no subcategory chosen.
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
                ' Children are the codes whose CumulateTo equals the heading's idDrawingBudget,
                ' sorted by title.
                For Each rwCumulator In tblCodes.Select("CumulateTo=" & cbiCumulator.ID, "Title ASC")
                    cbiOutcomeType = New cComboItem
                    cbiOutcomeType.ID = rwCumulator("idDrawingBudget")
                    cbiOutcomeType.Amount = rwCumulator("ForecastRest")
                    cbiOutcomeType.Text = rwCumulator("BudgetCode") & ": " & rwCumulator("Title")
                    cbiOutcomeType.Title = rwCumulator("BudgetCode") & ": " & rwCumulator("Title")
                    cbiOutcomeType.IsCumulator = False
                    cboChild.Items.Add(cbiOutcomeType)
                Next
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True
            Else
                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")
                ' A balance of exactly zero shows in red, the same as a negative one.
                If CType(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0 Then
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If

                cbiCumulator = CType(cboBudgetCodes.SelectedItem, cComboItem)
                rwOutcomeType = Nothing
                cbiOutcomeType = Nothing
                ' Outcome types are filtered by the selected code's idDrawingBudget; the
                ' typed-text entry stays possible because only Text is validated.
                For Each rwOutcomeType In tblOutcomeTypes.Select("idDrawingBudget=" & cbiCumulator.ID, "Title ASC")
                    cbiOutcomeType = New cComboItem(rwOutcomeType)
                    cboOutcomeType.Items.Add(cbiOutcomeType)
                Next
                cboOutcomeType.Enabled = True
                cboChild.Enabled = False
            End If
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
            cboChild.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps a single suppliers window; when it already exists it is pointed back at this form
    ''' through Opener and brought forward instead of opening a second one.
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

    ''' <summary>
    ''' Same balance display and outcome-type fill as the stand-alone branch above, keyed on the
    ''' chosen subcategory; the ID 0 prompt clears the label and disables the outcome types.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged
        If IsPopulating Then Exit Sub
        cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboChild.SelectedItem, cComboItem).Amount.ToString("c")
            If CType(cboChild.SelectedItem, cComboItem).Amount > 0 Then
                lblForecastRest.ForeColor = Color.DarkGreen
            Else
                lblForecastRest.ForeColor = Color.Red
            End If

            Dim cbiCumulator = CType(cboChild.SelectedItem, cComboItem)
            Dim rwOutcomeType As DataRow = Nothing
            Dim cbiOutcomeType As cComboItem = Nothing
            ' Unlike the stand-alone branch, no sort order is given here, so outcome types appear
            ' in table order.
            For Each rwOutcomeType In tblOutcomeTypes.Select("idDrawingBudget=" & cbiCumulator.ID)
                cbiOutcomeType = New cComboItem(rwOutcomeType)
                cboOutcomeType.Items.Add(cbiOutcomeType)
            Next
            cboOutcomeType.Enabled = True
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
        End If
    End Sub
End Class
