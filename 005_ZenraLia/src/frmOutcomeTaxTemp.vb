' Form that records one payment order for a fixed tax and stamp-duty amount, given to the
' constructor, and then creates the matching tax statement. The constructor calls Init, which
' loads the budget lookups and the latest outcome date before any control exists. Load then fills
' the combos and resets the fields. The supplier must be set after Load, through InitSupplier or
' SetSupplier, because ClearFields resets it. Picking a budget code fills the child and reason
' combos through the change handlers, and Save validates, confirms, runs the stored procedure and
' updates the in-memory balance.
Option Explicit On

Imports VistaDB
Imports VistaDB.Provider

Public Class frmOutcomeTaxTemp

    ''' <summary>
    ''' Lookup tables filled once by Init from the result sets of usp_GetOutcomeLookups; the combos
    ''' and change handlers filter them with DataTable.Select.
    ''' </summary>
    Private tblOutcomeTypes As DataTable
    Private tblInvoiceTypes As DataTable
    Private tblCumulators As DataTable
    Private tblCodes As DataTable
    ''' <summary>
    ''' Lower and upper bounds passed to CompareDates; PrevDate is an Object because MAX over an
    ''' empty table comes back as DBNull, and NextDate is always Nothing here.
    ''' </summary>
    Private PrevDate As Object
    Private NextDate As Object
    ''' <summary>
    ''' True while PopulateCombos sets SelectedIndex, so the change handlers skip their work until
    ''' every list is built.
    ''' </summary>
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Tag holds the supplier id, Text the category, and SubItems 1 to 3 the title, AFM and DOY;
    ''' SetSupplier and InitSupplier both depend on this layout.
    ''' </summary>
    Private Supplier As ListViewItem
    Private TXT As New clsAmoutText
    ''' <summary>
    ''' Amount of the order, fixed at construction; txtAmount only displays it, and Save sends this
    ''' value rather than the textbox text.
    ''' </summary>
    Private mAmount As Decimal
    ''' <summary>
    ''' Set after a successful insert so a second Save on the same form is refused.
    ''' </summary>
    Private OutcomeSaved As Boolean

    Public Sub New(ByVal Amount As Decimal)

        ' This call is required by the Windows Form Designer.
        mAmount = Amount
        ' Init only touches data objects, so it can run before InitializeComponent creates the
        ' controls.
        Call Init()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmOutcomeTaxTemp_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ' Called on every activation so the shared toolbar reflects this form.
        Call ButtonStates()
    End Sub

    Private Sub frmOutcomeTaxTemp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form and clears the global reference, so the next request for this form
        ' builds a new instance.
        If LoadedForms.Count > 0 Then RemoveForm("fOutcomeTaxTemp")
        Call Deactivating()
        fOutcomeTaxTemp = Nothing
    End Sub

    Private Sub frmOutcomeTaxTemp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fOutcomeTaxTemp")
        Me.Text = "Ένταλμα πληρωμής για την απόδοση φόρου και τελών χαρτοσήμου"
        Call PopulateCombos()
        Call ClearFields()
        ' Must come after ClearFields, which zeroes txtAmount.
        txtAmount.Text = mAmount.ToString("C")
        lblAmountText.Text = TXT.LongToEuroFullText(mAmount, EuroTextFormats.FirstPerson)
    End Sub

    ''' <summary>
    ''' Loads a supplier by id into the same ListViewItem layout that SetSupplier expects; anything
    ''' other than exactly one row leaves Supplier as Nothing, which FieldsValid then rejects.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)
        Dim drSupplier As DataRow = Nothing
        Exc = ""
        Try
            Supplier = New ListViewItem
            ' Empties the shared dataset so an earlier "supplier" table does not add its rows to
            ' this fill.
            Call ClearDataset()
            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier
            Conn.Open()
            adGen.Fill(dsGen, "supplier")
            If dsGen.Tables("supplier").Rows.Count = 1 Then
                drSupplier = dsGen.Tables("supplier").Rows(0)
                Supplier.Tag = IDSupplier
                ' SubItems(0) is the item's own Text, so the added values land at indexes 1, 2 and
                ' 3.
                Supplier.Text = CStr(drSupplier("Category"))
                Supplier.SubItems.Add(drSupplier("Title"))
                Supplier.SubItems.Add(drSupplier("AFM"))
                Supplier.SubItems.Add(drSupplier("DOY"))
                lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
            Else
                Supplier = Nothing
                lblSupplier.Text = ""
            End If
        Catch ex As Exception
            Exc = ex.Message
            Supplier = Nothing
        Finally
            ' The connection closes whether or not the query failed; the error is reported only
            ' after that.
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Runs the lookup procedure for the current budget and keeps the four result sets it returns,
    ''' in the order codes, invoice types, outcome types and cumulators.
    ''' </summary>
    Private Sub Init()

        Dim paramBudgetID As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Exc = ""
        Try
            Call ClearDataset()
            paramBudgetID.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(paramBudgetID)
            cmdSP.CommandText = "usp_GetOutcomeLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()

            adGen.Fill(dsGen)

            ' The result sets arrive unnamed, so they are renamed by position; a change in the
            ' procedure's result order would mix up the tables.
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cums"

            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")
            tblCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")

            ' Parameters are cleared here and again in Finally so the shared command does not
            ' carry @idBudget into the next call.
            cmdSP.Parameters.Clear()

            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            ' Starting lower bound for the outcome date; Save reads it again just before
            ' inserting.
            PrevDate = cmdTXT.ExecuteScalar()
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

    ''' <summary>
    ''' Takes a row chosen in the supplier list; it must have at least four columns, or the SubItems
    ''' indexes fail.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        Supplier = LST
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
    End Sub

    ''' <summary>
    ''' Restores a blank order: each combo goes to its empty first entry, the child and reason
    ''' combos are disabled, and the supplier and saved flag are reset.
    ''' </summary>
    Private Sub ClearFields()

        ' The SelectedIndex = 0 calls below raise the change handlers, which clear the reason list
        ' and the balance label.
        Call ButtonStates()
        txtAmount.Text = Decimal.Zero.ToString("0.00")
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

        ' Outside the budget year the dates default to the last day of that year, so the year
        ' check in FieldsValid passes; inside it they default to today.
        If Date.Now.Year <> Organization.Budget.BudgetYear Then
            DateOutcome.Value = CDate("31/12/" & CStr(Organization.Budget.BudgetYear))
            DateBill.Value = CDate("31/12/" & CStr(Organization.Budget.BudgetYear))
        Else
            DateOutcome.Value = Date.Now
            DateBill.Value = Date.Now
        End If
        DateBill.Enabled = True
        ' The bill date is optional: unchecked means Save sends DBNull and FieldsValid skips the
        ' bill-date check.
        DateBill.Checked = False
        Supplier = Nothing
        OutcomeSaved = False

    End Sub

    ''' <summary>
    ''' Fills the code and invoice-type combos and puts an empty ID 0 entry first in each of the
    ''' three combos, which the validators and handlers treat as "nothing chosen".
    ''' </summary>
    Private Sub PopulateCombos()

        Dim row As DataRow = Nothing
        Dim item As cComboItem = Nothing
        Dim count As Integer = 0
        Dim rows() As DataRow = Nothing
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

            ' Only top-level codes (CumulateTo=0) go straight into the list, sorted by title;
            ' codes under a cumulator appear later in cboChild.
            rows = tblCodes.Select("CumulateTo=0", "Title ASC")
            For Each row In rows
                item = New cComboItem()
                item.ID = CInt(row("idDrawingBudget"))
                item.Amount = CDec(row("ForecastRest"))
                item.Text = CStr(row("BudgetCode") & ": " & row("Title"))
                item.IsCumulator = False
                cboBudgetCodes.Items.Add(item)
            Next

            ' Cumulators follow the plain codes with Amount zero; their real balances live in
            ' their child codes.
            For Each row In tblCumulators.Rows
                item = New cComboItem()
                item.ID = CInt(row("idDrawingBudget"))
                item.Text = CStr(row("BudgetCode") & ": " & row("Title"))
                item.Amount = Decimal.Zero
                item.IsCumulator = True
                cboBudgetCodes.Items.Add(item)
            Next

            For Each row In tblInvoiceTypes.Rows
                ' Invoice types flagged isForAPD are left out of this form.
                If Not row("isForAPD") Then
                    cboInvoiceType.Items.Add(New cComboItem(row))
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
    ''' Runs every check and gathers all the messages, so the user sees every problem in one box;
    ''' the CompareDates result is the starting value of res.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim res As Boolean = True
        Dim msg As String = ""
        Dim comp As clsCompareResult
        comp = CompareDates(DateOutcome.Value, PrevDate, NextDate, FormStates.CreateNew, Purposes.OUTCOME, Nothing)
        res = comp.Result
        msg &= comp.Message & Chr(13) & Chr(10)
        ' The outcome date must fall in the budget year, whatever CompareDates allowed.
        If Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
            res = False
            msg &= "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbNewLine
        End If
        ' Dates alone are compared, so a bill dated the same day as the order passes.
        If DateBill.Checked AndAlso DateOutcome.Value.Date < DateBill.Value.Date Then
            res = False
            msg &= "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbNewLine
        End If
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
            res = False
            msg &= "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbNewLine
        ElseIf CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator AndAlso CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
            res = False
            msg &= "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbNewLine
        End If
        If Trim(cboOutcomeType.Text).Length = 0 Then
            res = False
            msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία." & vbNewLine
        End If
        If Supplier Is Nothing Then
            res = False
            msg &= "Δεν έχετε επιλέξει προμηθευτή." & vbNewLine
        End If
        If Trim(cboInvoiceType.Text).Length = 0 Then
            res = False
            msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει το είδος παραστατικού." & vbNewLine
        End If
        If Trim(txtReceipt.Text).Length = 0 Then
            res = False
            msg &= "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό." & vbNewLine
        End If
        If Not res Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbNewLine & msg, MsgBoxStyle.Exclamation, MSGActCancel)
        Return res
    End Function

    ''' <summary>
    ''' Saves the order: validate, compare the amount with the chosen code's balance and confirm,
    ''' insert through usp_CreateOutcomeInvoice, then create the tax statement and lower the cached
    ''' balance.
    ''' </summary>
    Public Sub Save()
        If OutcomeSaved Then
            MsgBox("Η δήλωση έχει ήδη καταχωρηθεί", MsgBoxStyle.Exclamation, "Ακύρωση ενέργειεας")
            Exit Sub
        End If
        Dim cost As Long = 0
        Dim amount As Decimal = Decimal.Zero
        Dim cAmount, cFPA, cDiscount, cTaxAmount, cTaxStampAmount, cMTPYAmount, cMTPYStampAmount, cMTPYOGAAmount, cIKAEmployerAmount, cIKAEmployeeAmount As VistaDBParameter
        Dim cAmountWord As VistaDBParameter
        Dim cUser As VistaDBParameter
        Dim cDateOutcome, cDateBill As VistaDBParameter
        Dim cComments, cInvoiceType, cReceipt, cOutcomeType As VistaDBParameter
        Dim cIDSupplier, cIDBudget, cIDOutcome, cIDDrawingBudget, cIDBill As VistaDBParameter
        Dim cTaxPercent, cTaxPurpose, cTaxPayDay, cAdvisoryResolutionPercent As VistaDBParameter
        Dim cMTPYPercent, cMTPYStampPercent, cMTPYOGAPercent, cIKAEmployerPercent, cIKAEmployeePercent, cStampsPercent As VistaDBParameter
        Dim cMonth, cWithTaxes As VistaDBParameter
        Dim cAdvisoryResolutionComments, cTaxComments, cBank As VistaDBParameter
        Dim cToCustSup As VistaDBParameter
        Dim row As DataRow = Nothing
        Dim count As Integer = 0
        Exc = ""
        Try
            If Not FieldsValid() Then Exit Sub
            ' An enabled cboChild means a cumulator is selected, so the balance and the charged
            ' code come from the child entry.
            If cboChild.Enabled Then
                amount = CType(cboChild.SelectedItem, cComboItem).Amount
            Else
                amount = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
        ' Going over the balance only adds a stronger warning; the user can still confirm.
        If mAmount > amount Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "ΠΡΟΣΟΧΗ!" & Chr(13) & Chr(10) & _
                     "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & Chr(13) & Chr(10) & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' Reads the displayed amount text, not mAmount, to warn about a zero order.
        If CDec(Trim(txtAmount.Text)) = 0 Then
            If MsgBox("ΠΡΟΣΟΧΗ!" & Chr(13) & Chr(10) & "Το ποσό του εντάλματος είναι μηδενικό." & Chr(13) & Chr(10) & "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        cIDBudget = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        cIDOutcome = New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
        cIDBill = New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1)
        cOutcomeType = New VistaDBParameter("@OutcomeType", VistaDBType.NVarChar, 100, 1)
        cIDDrawingBudget = New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        cIDSupplier = New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        cInvoiceType = New VistaDBParameter("@InvoiceType", VistaDBType.NVarChar, 100, 1)
        cReceipt = New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 20, 1)
        cAmount = New VistaDBParameter("@Amount", VistaDBType.Currency)
        cFPA = New VistaDBParameter("@FPA", VistaDBType.Currency)
        cUser = New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        cAmountWord = New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1)
        cDateOutcome = New VistaDBParameter("@DateOutcome", VistaDBType.DateTime)
        cDateBill = New VistaDBParameter("@DateBill", VistaDBType.DateTime)
        cComments = New VistaDBParameter("@Comments", VistaDBType.NVarChar, 150, 1)
        cTaxPercent = New VistaDBParameter("@TaxPercent", VistaDBType.Decimal)
        cTaxAmount = New VistaDBParameter("@TaxAmount", VistaDBType.Currency)
        cTaxComments = New VistaDBParameter("@TaxComments", VistaDBType.NVarChar, 150, 1)
        cMonth = New VistaDBParameter("@Month", VistaDBType.Int, 4, 1)
        cTaxPurpose = New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, 1)
        cMTPYPercent = New VistaDBParameter("@MTPYPercent", VistaDBType.Decimal)
        cMTPYStampPercent = New VistaDBParameter("@MTPYStampPercent", VistaDBType.Decimal)
        cMTPYOGAPercent = New VistaDBParameter("@MTPYOGAPercent", VistaDBType.Decimal)
        cIKAEmployerPercent = New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Decimal)
        cIKAEmployeePercent = New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Decimal)
        cMTPYAmount = New VistaDBParameter("@MTPYAmount", VistaDBType.Currency)
        cMTPYStampAmount = New VistaDBParameter("@MTPYStampAmount", VistaDBType.Currency)
        cMTPYOGAAmount = New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Currency)
        cIKAEmployerAmount = New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Currency)
        cIKAEmployeeAmount = New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Currency)
        cToCustSup = New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1)
        Try
            DateOutcome.Focus()
            cIDBudget.Value = Organization.Budget.IdBudget
            cIDOutcome.Value = 0
            cOutcomeType.Value = Trim(cboOutcomeType.Text)
            If cboChild.Enabled Then
                cIDDrawingBudget.Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                cIDDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If
            cIDSupplier.Value = Supplier.Tag
            cInvoiceType.Value = Trim(cboInvoiceType.Text)
            cReceipt.Value = GreekCharToASCII(Trim(txtReceipt.Text))
            ' Rounds to two decimals through a string, e.g. 12.346 becomes 12.35; the same rounded
            ' value is taken off the balance below.
            cAmount.Value = CDec(mAmount.ToString("0.00"))
            ' This order carries only the base amount; the VAT, tax, MTPY and IKA fields are all
            ' sent as zero.
            cFPA.Value = 0
            cTaxPercent.Value = 0
            cTaxAmount.Value = 0
            cTaxPurpose.Value = TaxTypes.Regular
            cTaxComments.Value = ""
            cMTPYPercent.Value = 0
            cMTPYStampPercent.Value = 0
            cMTPYOGAPercent.Value = 0
            cIKAEmployerPercent.Value = 0
            cIKAEmployeePercent.Value = 0
            cMTPYAmount.Value = 0
            cMTPYStampAmount.Value = 0
            cMTPYOGAAmount.Value = 0
            cIKAEmployerAmount.Value = 0
            cIKAEmployeeAmount.Value = 0
            cToCustSup.Value = 1
            cUser.Value = LoggedUser.IdUser
            cAmountWord.Value = TXT.LongToEuroFullText(mAmount, EuroTextFormats.FirstPerson)
            cComments.Value = Trim(txtComments.Text)
            cDateOutcome.Value = DateOutcome.Value
            If DateBill.Checked Then
                cDateBill.Value = DateBill.Value
            Else
                cDateBill.Value = System.DBNull.Value
            End If
            cIDBill.Value = 0

            ' Parameters are matched by name, so the order of this list does not have to follow
            ' the procedure's signature.
            cmdSP.Parameters.AddRange(New VistaDBParameter() {cIDBudget, _
                                                              cIDBill, _
                                                              cOutcomeType, _
                                                              cIDDrawingBudget, _
                                                              cIDSupplier, _
                                                              cInvoiceType, _
                                                              cReceipt, cAmount, cFPA, cUser, cAmountWord, cDateOutcome, cDateBill, cComments, _
                                                              cTaxPurpose, cTaxPercent, cTaxAmount, cTaxComments, _
                                                              cMTPYPercent, cMTPYStampPercent, cMTPYOGAPercent, cIKAEmployerPercent, cIKAEmployeePercent, _
                                                              cMTPYAmount, cMTPYStampAmount, cMTPYOGAAmount, cIKAEmployerAmount, cIKAEmployeeAmount, cToCustSup})

            cmdSP.CommandText = "usp_CreateOutcomeInvoice"
            Conn.Open()
            ' The latest outcome date is read again on the open connection, and the fields are
            ' validated again, so an order saved elsewhere since Init is taken into account.
            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            PrevDate = cmdTXT.ExecuteScalar()
            NextDate = Nothing
            ' Leaving here still runs Finally, which closes the connection and clears the
            ' parameters.
            If Not FieldsValid() Then Exit Sub
            ' The procedure returns the new order's id; only a positive value counts as saved.
            cost = CLng(cmdSP.ExecuteScalar())
            If cost > 0 Then OutcomeSaved = True
            ' The tax statement is created only for a stored order, with its id and date.
            If cost > 0 Then fTaxTempStatements.CreateStatement(cost, DateOutcome.Value)
            If cboChild.Enabled Then
                ' Lowers the cached balance of the charged entry so the label and the next
                ' over-balance check use the new value without reloading.
                CType(cboChild.SelectedItem, cComboItem).Amount -= CDec(mAmount.ToString("0.00"))
            Else
                CType(cboBudgetCodes.SelectedItem, cComboItem).Amount -= CDec(mAmount.ToString("0.00"))
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf cost > 0 Then
            ' Only on a successful insert with no error is the supplier form told that this
            ' supplier is now in use.
            If fSuppliers IsNot Nothing Then fSuppliers.SetSupplierAsUsed(CInt(Supplier.Tag))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dependent combos for the chosen code: a cumulator fills cboChild with its child
    ''' codes, a plain code shows its balance and fills the reason list, and the empty entry
    ''' disables both.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged

        Dim row As DataRow
        Dim item As cComboItem

        Dim budgetItem As cComboItem, cumulateItem As cComboItem
        Dim rowBudget As DataRow, rowCumulate As DataRow

        If IsPopulating Then Exit Sub
        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                cumulateItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
                rowBudget = Nothing
                budgetItem = Nothing
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
                ' Children are the codes whose CumulateTo equals the cumulator's ID; the ID 0
                ' prompt entry comes first so FieldsValid can tell when none is chosen.
                For Each rowBudget In tblCodes.Select("CumulateTo=" & cumulateItem.ID, "Title ASC")
                    budgetItem = New cComboItem()
                    budgetItem.ID = CInt(rowBudget("idDrawingBudget"))
                    budgetItem.Amount = CDec(rowBudget("ForecastRest"))
                    budgetItem.Text = CStr(rowBudget("BudgetCode") & ": " & rowBudget("Title"))
                    budgetItem.Title = CStr(rowBudget("BudgetCode") & ": " & rowBudget("Title"))
                    budgetItem.IsCumulator = False
                    cboChild.Items.Add(budgetItem)
                Next
                ' Selecting the prompt raises cboChild's handler, which clears the balance label
                ' and disables the reason combo until a real child is picked.
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True
            Else
                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")
                ' A balance of exactly zero is shown in red, the same as a negative one.
                If CType(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0 Then
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If
                cumulateItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
                rowBudget = Nothing
                budgetItem = Nothing
                For Each rowBudget In tblOutcomeTypes.Select("idDrawingBudget=" & cumulateItem.ID, "Title ASC")
                    budgetItem = New cComboItem(rowBudget)
                    cboOutcomeType.Items.Add(budgetItem)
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
    ''' Same job as the plain-code branch of the code handler, but for a child code of a cumulator;
    ''' the reasons here come unsorted.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged
        If IsPopulating Then Exit Sub
        cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        ' The prompt entry has ID 0, so choosing it clears the balance and blocks the reason
        ' combo.
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboChild.SelectedItem, cComboItem).Amount.ToString("c")
            If CType(cboChild.SelectedItem, cComboItem).Amount > 0 Then
                lblForecastRest.ForeColor = Color.DarkGreen
            Else
                lblForecastRest.ForeColor = Color.Red
            End If
            Dim budgetItem As cComboItem
            Dim rowBudget As DataRow
            Dim childItem As cComboItem = CType(cboChild.SelectedItem, cComboItem)
            rowBudget = Nothing
            budgetItem = Nothing
            For Each rowBudget In tblOutcomeTypes.Select("idDrawingBudget=" & childItem.ID)
                budgetItem = New cComboItem(rowBudget)
                cboOutcomeType.Items.Add(budgetItem)
            Next
            cboOutcomeType.Enabled = True
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
        End If
    End Sub

End Class
