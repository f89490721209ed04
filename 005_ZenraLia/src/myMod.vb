Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Globals
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Export
Imports VistaDB.Provider

''' <summary>
''' State and helpers shared by every window: the data objects of the open client file, the
''' session (organisation, user, budget year), the window bookkeeping behind the main toolbar,
''' messages, formats, validation, the rate tables and the web-service clients.
''' </summary>
Partial Public Module myMod

#Region " Enums "

    Public Enum FormStates
        CreateNew
        Edit
    End Enum

    ''' <summary>
    ''' clsCompareResult indexes its message arrays by these values, so the order is fixed.
    ''' </summary>
    Public Enum Purposes
        APD = 0
        OUTCOME = 1
        INCOME = 2
        RECEIPT = 3
        ASSETS = 4
    End Enum

    ''' <summary>
    ''' frmModifyBudget casts its combo IDs straight to these values, and they are stored in the
    ''' ModifType column.
    ''' </summary>
    Public Enum ModifTypes
        Unknown = 0
        InsertBudgetCode = 1
        ChangeExistingCodeAmount = 2
        ChangedUsedFunds = 3
    End Enum

    ''' <summary>
    ''' frmLookups indexes its FormKeys, Titles and Menus arrays by these values.
    ''' </summary>
    Public Enum LookupUses
        SupplierCategories = 0
        FundSources = 1
        IncomeSources = 2
        IncomeTypes = 3
        OutcomeTypes = 4
        InvoiceTypes = 5
        BankAccounts = 6
        AssetStates = 7
        AssetSources = 8
        AssetCategories = 9
        Authors = 10
        Tags = 11
    End Enum

    ''' <summary>
    ''' FirstPerson gives the nominative wording of an amount, Genitive the genitive one.
    ''' </summary>
    Public Enum EuroTextFormats
        FirstPerson
        Genitive
    End Enum

    ''' <summary>
    ''' Stored in tblLog.Action; UserActionTitles holds a title for each value.
    ''' </summary>
    Public Enum UserActions
        AddNewAPD = 1
        AddOutcome
        AddTax
        BillDelete
        CancelIncomeInvoice
        CancelOutcomeInvoice
        CancelReceipt
        CloseBudget
        CreateAssetsFromTemp
        CreateAssset
        CreateBudget
        CreateFriend
        CreateIncomesFromTemp
        CreateMember
        CreateNewOutcome
        CreateOutcome
        CreateOutcomesFromTemp
        CreateReceiptTemplate
        CreateTempTaxStatement
        DeleteAPD
        DeleteAllLogEntries
        DeleteAsset
        DeleteLogEntry
        DeleteMember
        DeleteReceipt
        DeleteReceiptTemplate
        DeletedIncomeVoucher
        DeletedOutcomeVoucher
        EditAPD
        EditBill
        EditOutcome
        IncomeCreate
        IncomeEdit
        InitiateAssetsFromTemp
        InitiateOutcomesFromTemp
        InitiatteIncomesFromTemp
        InsertBudgetModification
        MTPYStatementInsert
        ModifyReceiptTemplate
        NewBill
        NewIKAStatement
        NewOutcome
        OutcomeInsert
        RECEIPT_NEW
        RECEIPT_UPDATE
        UpdateAsset
        UpdateFriend
        UpdateFriendFields
        UpdateMember
        UpdateMemberFields
        UpdateOrganzation
        UpdatePriceList
    End Enum

    ''' <summary>
    ''' Regular withholdings go to the periodic tax statements; FreeLance ones (fees of free
    ''' professionals) do not.
    ''' </summary>
    Public Enum TaxTypes
        Regular = 0
        FreeLance = 1
    End Enum

    Public Enum StampTypes
        Products = 2
        Services = 1
    End Enum

    ''' <summary>
    ''' Stored in MemberFields.ValidateAs by frmPersonFields (IDs 0,2,3,1,5,6), so the values are
    ''' fixed.
    ''' </summary>
    Public Enum ValidateTextFieldAs
        None = 0
        AFM = 1
        EMAIL = 2
        URL = 3
        CREDITCARD = 4
        IBAN = 5
        PhoneNumber = 6
    End Enum

#End Region

#Region " Shared data objects "

    ''' <summary>
    ''' One connection and one command of each kind serve every window. frmClientsList recreates
    ''' them when a client file is opened; callers clear the parameters after each use.
    ''' </summary>
    Public Conn As VistaDBConnection
    Public cmdSP As VistaDBCommand
    Public cmdTXT As VistaDBCommand
    Public adGen As VistaDBDataAdapter
    Public dsGen As DataSet
    Public STRGen As New System.Text.StringBuilder

    ''' <summary>
    ''' Gives dsGen a fresh, empty DataSet. Tables filled earlier stay with whoever holds them
    ''' (Organization.tblBudgets, a report's registered data).
    ''' </summary>
    Public Sub ClearDataset()
        dsGen = New DataSet
    End Sub

#End Region

#Region " Messages and logs "

    Public Exc As String = ""
    Public Const MSGError As String = "Σφάλμα"
    Public Const MSGSure As String = "Είστε σίγουροι;"
    Public Const MSGActConfirm As String = "Επιβεβαίωση ενέργειας"
    Public Const MSGActCancel As String = "Ακύρωση ενέργειας"

    Public UserActionTitles As Hashtable
    Public EnableLogging As Boolean

    Private ErrorLogLock As New Object

    ''' <summary>
    ''' Appends the error to AppDataPath\ErrorLog.xsd (dsErrors), where frmErrorLog lists it and
    ''' from where it can be sent to the support service. Never throws.
    ''' </summary>
    Public Sub LogError(ByVal Trace As System.Diagnostics.StackTrace, ByVal FormName As String, ByVal Message As String, Optional ByVal Extra As String = "")
        Dim ErrorFile As String = clsSettings.AppDataPath & "\ErrorLog.xsd"
        Dim Method As String = ""
        SyncLock ErrorLogLock
            Try
                If Trace IsNot Nothing AndAlso Trace.FrameCount > 0 AndAlso Trace.GetFrame(0).GetMethod() IsNot Nothing Then
                    Method = Trace.GetFrame(0).GetMethod().Name
                End If
                Dim Errors As New dsErrors
                If IO.File.Exists(ErrorFile) Then Errors.ReadXml(ErrorFile, XmlReadMode.ReadSchema)
                Dim Row As DataRow = Errors.Tables("tblErrors").NewRow
                Row("MSG") = If(Message, "")
                Row("Module") = If(FormName, "")
                Row("Method") = Method
                Row("DateCreated") = Date.Now.ToFileTime
                Row("User") = If(Extra, "")
                Row("ErrorSent") = False
                Errors.Tables("tblErrors").Rows.Add(Row)
                Errors.WriteXml(ErrorFile, XmlWriteMode.WriteSchema)
            Catch ex As Exception
                System.Diagnostics.Trace.WriteLine("LogError: " & ex.Message)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Records the action in tblLog through usp_LogUserAction when logging is on, or always when
    ''' Force is set. Uses its own command, so the caller's cmdSP and open connection are left as
    ''' they are. A failure is only written to the error log.
    ''' </summary>
    Public Sub LogUserAction(ByVal Action As UserActions, ByVal Details As String, Optional ByVal Force As Boolean = False)
        If Not (EnableLogging Or Force) OrElse LoggedUser Is Nothing OrElse Conn Is Nothing Then Exit Sub
        Dim WasOpen As Boolean = (Conn.State = ConnectionState.Open)
        Try
            Dim cmdLog As New VistaDBCommand("usp_LogUserAction", Conn)
            cmdLog.CommandType = CommandType.StoredProcedure
            cmdLog.Parameters.Add(New VistaDBParameter("@idUser", VistaDBType.Int)).Value = LoggedUser.IdUser
            cmdLog.Parameters.Add(New VistaDBParameter("@Action", VistaDBType.Int)).Value = CInt(Action)
            cmdLog.Parameters.Add(New VistaDBParameter("@Comments", VistaDBType.NVarChar)).Value = If(Details, "")
            If Not WasOpen Then Conn.Open()
            cmdLog.ExecuteNonQuery()
        Catch ex As Exception
            LogError(New System.Diagnostics.StackTrace, "myMod", ex.Message, LoggedUser.Fullname)
        Finally
            If Not WasOpen AndAlso Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Sub

    Private Sub LoadUserActionTitles()
        UserActionTitles = New Hashtable
        With UserActionTitles
            .Add(CStr(UserActions.AddNewAPD), "Νέα απόδειξη δαπανών")
            .Add(CStr(UserActions.AddOutcome), "Προσθήκη εντάλματος πληρωμής")
            .Add(CStr(UserActions.AddTax), "Καταχώρηση παρακράτησης φόρου")
            .Add(CStr(UserActions.BillDelete), "Διαγραφή παραστατικού")
            .Add(CStr(UserActions.CancelIncomeInvoice), "Ακύρωση εντάλματος είσπραξης")
            .Add(CStr(UserActions.CancelOutcomeInvoice), "Ακύρωση εντάλματος πληρωμής")
            .Add(CStr(UserActions.CancelReceipt), "Ακύρωση απόδειξης είσπραξης")
            .Add(CStr(UserActions.CloseBudget), "Κλείσιμο οικονομικής χρήσης")
            .Add(CStr(UserActions.CreateAssetsFromTemp), "Δημιουργία παγίων από προσωρινά")
            .Add(CStr(UserActions.CreateAssset), "Νέο πάγιο")
            .Add(CStr(UserActions.CreateBudget), "Νέα οικονομική χρήση")
            .Add(CStr(UserActions.CreateFriend), "Νέος φίλος")
            .Add(CStr(UserActions.CreateIncomesFromTemp), "Δημιουργία εσόδων από προσωρινά")
            .Add(CStr(UserActions.CreateMember), "Νέο μέλος")
            .Add(CStr(UserActions.CreateNewOutcome), "Νέο ένταλμα πληρωμής")
            .Add(CStr(UserActions.CreateOutcome), "Δημιουργία εντάλματος πληρωμής")
            .Add(CStr(UserActions.CreateOutcomesFromTemp), "Δημιουργία εξόδων από προσωρινά")
            .Add(CStr(UserActions.CreateReceiptTemplate), "Νέο πρότυπο απόδειξης")
            .Add(CStr(UserActions.CreateTempTaxStatement), "Νέα προσωρινή κατάσταση φόρου")
            .Add(CStr(UserActions.DeleteAPD), "Διαγραφή απόδειξης δαπανών")
            .Add(CStr(UserActions.DeleteAllLogEntries), "Διαγραφή όλων των καταγραφών")
            .Add(CStr(UserActions.DeleteAsset), "Διαγραφή παγίου")
            .Add(CStr(UserActions.DeleteLogEntry), "Διαγραφή καταγραφής")
            .Add(CStr(UserActions.DeleteMember), "Διαγραφή μέλους")
            .Add(CStr(UserActions.DeleteReceipt), "Διαγραφή απόδειξης είσπραξης")
            .Add(CStr(UserActions.DeleteReceiptTemplate), "Διαγραφή προτύπου απόδειξης")
            .Add(CStr(UserActions.DeletedIncomeVoucher), "Διαγραφή εντάλματος είσπραξης")
            .Add(CStr(UserActions.DeletedOutcomeVoucher), "Διαγραφή εντάλματος πληρωμής")
            .Add(CStr(UserActions.EditAPD), "Μεταβολή απόδειξης δαπανών")
            .Add(CStr(UserActions.EditBill), "Μεταβολή παραστατικού")
            .Add(CStr(UserActions.EditOutcome), "Μεταβολή εντάλματος πληρωμής")
            .Add(CStr(UserActions.IncomeCreate), "Νέο ένταλμα είσπραξης")
            .Add(CStr(UserActions.IncomeEdit), "Μεταβολή εντάλματος είσπραξης")
            .Add(CStr(UserActions.InitiateAssetsFromTemp), "Έναρξη παγίων από προσωρινά")
            .Add(CStr(UserActions.InitiateOutcomesFromTemp), "Έναρξη εξόδων από προσωρινά")
            .Add(CStr(UserActions.InitiatteIncomesFromTemp), "Έναρξη εσόδων από προσωρινά")
            .Add(CStr(UserActions.InsertBudgetModification), "Τροποποίηση προϋπολογισμού")
            .Add(CStr(UserActions.MTPYStatementInsert), "Νέα κατάσταση Μ.Τ.Π.Υ.")
            .Add(CStr(UserActions.ModifyReceiptTemplate), "Μεταβολή προτύπου απόδειξης")
            .Add(CStr(UserActions.NewBill), "Νέο παραστατικό")
            .Add(CStr(UserActions.NewIKAStatement), "Νέα κατάσταση Ι.Κ.Α.")
            .Add(CStr(UserActions.NewOutcome), "Νέα δαπάνη")
            .Add(CStr(UserActions.OutcomeInsert), "Καταχώρηση δαπάνης")
            .Add(CStr(UserActions.RECEIPT_NEW), "Νέα απόδειξη είσπραξης")
            .Add(CStr(UserActions.RECEIPT_UPDATE), "Μεταβολή απόδειξης είσπραξης")
            .Add(CStr(UserActions.UpdateAsset), "Μεταβολή παγίου")
            .Add(CStr(UserActions.UpdateFriend), "Μεταβολή φίλου")
            .Add(CStr(UserActions.UpdateFriendFields), "Μεταβολή πεδίων φίλων")
            .Add(CStr(UserActions.UpdateMember), "Μεταβολή μέλους")
            .Add(CStr(UserActions.UpdateMemberFields), "Μεταβολή πεδίων μελών")
            .Add(CStr(UserActions.UpdateOrganzation), "Μεταβολή στοιχείων φορέα")
            .Add(CStr(UserActions.UpdatePriceList), "Μεταβολή τιμοκαταλόγου")
        End With
    End Sub

#End Region

#Region " Session "

    Public Organization As clsOrganization
    Public LoggedUser As cUser
    Public Licensing As Globals.clsLicensing
    Public IsRegistered As Boolean
    Public RegNumber As String = ""
    Public RegEmail As String = ""
    Public IsRegistrationFormOpen As Boolean
    Public FirstBudgetSelected As Boolean
    ''' <summary>
    ''' Set while Disconnect closes the windows, so frmLogin closes without its budget checks.
    ''' </summary>
    Public ForceLoginClose As Boolean
    Public ManualUpdatingCompleted As Boolean
    ''' <summary>True while frmUpdates checks for or downloads updates.</summary>
    Public IsUpdating As Boolean
    ''' <summary>Used by frmUpdates only.</summary>
    Public GlobalsUpdated As Boolean
    ''' <summary>True once Connect has opened a client; frmClientsList reads it on closing.</summary>
    Public ClientLoaded As Boolean
    Public DPIFactor As Double = 1

#End Region

#Region " Windows "

    Public LoadedForms As Collection
    ''' <summary>
    ''' Object, not Form: frmMain reads the Name, Tag and ReportRendered of whichever window is
    ''' active.
    ''' </summary>
    Public ActivatedForm As Object

    ' Window names for which the main toolbar's New, Save, Delete and Print have a dispatch case
    ' in frmMain (btnNew_Click, btnSave_Click, btnDelete_Click, btnPrint_Click).
    Private ReadOnly NewForms() As String = {"frmWFAssignments", "frmMemberRecord", "frmClientsList", "frmDeposits",
        "frmDeposit", "frmWithdrawals", "frmWithdrawal", "frmUsers", "frmDefaultReason", "frmMember", "frmAsset",
        "frmMembersIndex", "frmAssetsIndex", "frmBooksIndex", "frmBook", "frmSuppliers", "frmReceipTemplates",
        "frmReceptDesigner", "frmPriceList", "frmReceipt", "frmSupplier", "frmBudgetDrawing", "frmBudget",
        "frmLookups", "frmOutcome", "frmBill", "frmIncome", "frmAPD"}
    Private ReadOnly SaveForms() As String = {"frmIKAStatementReport", "frmMTPYStatementReport", "frmLaborOutcomes",
        "frmOutcomeLabor", "frmChargesReport", "frmAssetsReport", "frmAssetsHistoryReport", "frmBooksReport",
        "frmBorrowsReport", "frmAllMembersRecordsReport", "frmAnalisysReport", "frmMovements", "frmMemberRecordReport",
        "frmTempTaxStatement", "frmStatementTempReport", "frmTaxCertifReport", "frmStatementReport", "frmDeposit",
        "frmWithdrawal", "frmDepositsReport", "frmBillHistReport", "frmPriceListReport", "frmUsers", "frmLogReport",
        "frmBudgetModifs", "frmDefaultReason", "frmMember", "frmCertifReport", "frmAsset", "frmBook", "frmPersonFields",
        "frmCashReport", "frmLabels", "frmInOutReport", "frmReceptDesigner", "frmReceipt", "frmMembersReport",
        "frmReceiptsReport", "frmSumCodes", "frmSupplier", "frmBudgetDrawing", "frmBudget", "frmBudgetCodes",
        "frmBudgetDraft", "frmModifyBudget", "frmOutcome", "frmOutcomeTax", "frmOutcomeIKA", "frmOutcomeMTPY",
        "frmOutcomeTaxTemp", "frmIncome", "frmOrganization", "frmAPD", "frmOutcomeAPD", "frmAssessment",
        "frmBudgetReport", "frmMovesByReason", "frmBudgetDraftReport", "frmReportView", "frmBudgetImage",
        "frmCashBook", "frmBill", "frmSupCustReport", "frmBillsReport"}
    Private ReadOnly DeleteForms() As String = {"frmWFSendReceive", "frmMemberRecord", "frmAssetsIndex", "frmBooksIndex",
        "frmUsers", "frmClientsList", "frmPriceList", "frmDefaultReason", "frmReceipTemplates", "frmSuppliers",
        "frmBudgetDrawing", "frmBudget", "frmBudgetCodes", "frmVouchers", "frmReceiptIndex", "frmPDAs", "frmLookups"}
    Private ReadOnly PrintForms() As String = {"frmIKAStatementReport", "frmMTPYStatementReport", "frmLaborOutcomes",
        "frmChargesReport", "frmAssetsReport", "frmAssetsHistoryReport", "frmAllMembersRecordsReport", "frmBooksReport",
        "frmBorrowsReport", "frmAnalisysReport", "frmMemberRecordReport", "frmMovements", "frmMemberRecord",
        "frmCertifReport", "frmStatementTempReport", "frmTaxCertifReport", "frmStatementReport", "frmBillHistReport",
        "frmDepositsReport", "frmPriceListReport", "frmReportView", "frmBudgetModifs", "frmLogReport", "frmLabels",
        "frmBudgetDraftReport", "frmBudgetImage", "frmAssessment", "frmInOutReport", "frmCashBook", "frmSupCustReport",
        "frmBudgetReport", "frmMovesByReason", "frmBillsReport", "frmMembersReport", "frmCashReport", "frmReceiptsReport"}

    ''' <summary>
    ''' Enables the main toolbar's New, Save, Delete and Print for the active window: a button is on
    ''' when frmMain has a case for that window. Report windows (those with a ReportRendered field)
    ''' get Save and Print only once the report is shown. Windows then refine the states
    ''' themselves after this call.
    ''' </summary>
    Public Sub ButtonStates()
        If fMain Is Nothing Then Exit Sub
        Dim FormName As String = ""
        Dim Rendered As Boolean = True
        Dim LookupDispatch As Boolean = True
        If ActivatedForm IsNot Nothing Then
            FormName = CStr(ActivatedForm.Name)
            Dim RenderedField = ActivatedForm.GetType().GetField("ReportRendered")
            If RenderedField IsNot Nothing Then Rendered = CBool(RenderedField.GetValue(ActivatedForm))
            ' frmMain dispatches New and Delete only for the first six lookup lists.
            If FormName = "frmLookups" Then LookupDispatch = CType(ActivatedForm.Tag, LookupUses) <= LookupUses.InvoiceTypes
        End If
        fMain.btnNew.Enabled = Array.IndexOf(NewForms, FormName) >= 0 AndAlso LookupDispatch
        fMain.btnSave.Enabled = Array.IndexOf(SaveForms, FormName) >= 0 AndAlso Rendered
        fMain.btnDelete.Enabled = Array.IndexOf(DeleteForms, FormName) >= 0 AndAlso LookupDispatch
        fMain.btnPrint.Enabled = Array.IndexOf(PrintForms, FormName) >= 0 AndAlso Rendered
    End Sub

    ''' <summary>
    ''' Called by a window as it closes: no window is active until the next one is activated.
    ''' </summary>
    Public Sub Deactivating()
        ActivatedForm = Nothing
        ButtonStates()
    End Sub

    Public Sub RemoveForm(ByVal Key As String)
        If LoadedForms IsNot Nothing AndAlso LoadedForms.Contains(Key) Then LoadedForms.Remove(Key)
    End Sub

    ''' <summary>
    ''' Closes every child window of the main form except the budget-year dialog (which closes
    ''' itself when it is the caller). Returns False when a window refused to close.
    ''' </summary>
    Private Function CloseChildForms() As Boolean
        ForceLoginClose = True
        Try
            For Each Child As Form In fMain.MdiChildren
                If Child IsNot fLogin Then Child.Close()
            Next
        Finally
            ForceLoginClose = False
        End Try
        Return fMain.MdiChildren.Length = 0 OrElse (fMain.MdiChildren.Length = 1 AndAlso fMain.MdiChildren(0) Is fLogin)
    End Function

#End Region

#Region " Formats and culture "

    Public Const FormatDateSimple As String = "dd/MM/yyyy"
    ''' <summary>Month first: used while USCulture is active.</summary>
    Public Const DBDateFormat As String = "MM/dd/yyyy"
    Public Const MaxAmount As Decimal = 9999999999D
    ''' <summary>Indexed by month number: (0) is unused.</summary>
    Public MonthNames() As String = {"", "Ιανουάριος", "Φεβρουάριος", "Μάρτιος", "Απρίλιος", "Μάιος", "Ιούνιος",
                                     "Ιούλιος", "Αύγουστος", "Σεπτέμβριος", "Οκτώβριος", "Νοέμβριος", "Δεκέμβριος"}

    Public Sub GreekCulture()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("el-GR")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("el-GR")
    End Sub

    Public Sub USCulture()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
    End Sub

    ''' <summary>1 for True, 0 for False (not VB's -1), for Bit parameters and SQL text.</summary>
    Public Function ToByte(ByVal Value As Boolean) As Byte
        Return If(Value, CByte(1), CByte(0))
    End Function

    Public Function NullDecimal(ByVal Value As Object) As Decimal
        If Value Is Nothing OrElse IsDBNull(Value) OrElse Not IsNumeric(Value) Then Return 0D
        Return CDec(Value)
    End Function

    ''' <summary>Shows the amount in the box as currency; text that is not a number is left as is.</summary>
    Public Sub ShowEuro(ByVal Box As TextBox)
        Dim Value As String = Trim(Box.Text.Replace("€", ""))
        If Value.Length > 0 AndAlso IsNumeric(Value) Then Box.Text = CDec(Value).ToString("C")
    End Sub

    ''' <summary>Shows the percent figure in the box (20 → 20,00%).</summary>
    Public Sub ShowPercent(ByVal Box As TextBox)
        Dim Value As String = Trim(Box.Text.Replace("%", ""))
        If Value.Length > 0 AndAlso IsNumeric(Value) Then Box.Text = (CDec(Value) / 100D).ToString("P")
    End Sub

    ''' <summary>
    ''' Greek capitals that look like Latin ones become the Latin letters, so document numbers
    ''' typed with either keyboard compare equal.
    ''' </summary>
    Public Function GreekCharToASCII(ByVal Text As String) As String
        Const Greek As String = "ΑΒΕΖΗΙΚΜΝΟΡΤΥΧ"
        Const Latin As String = "ABEZHIKMNOPTYX"
        Dim Result As New System.Text.StringBuilder(If(Text, ""))
        For i As Integer = 0 To Result.Length - 1
            Dim p As Integer = Greek.IndexOf(Result(i))
            If p >= 0 Then Result(i) = Latin(p)
        Next
        Return Result.ToString
    End Function

    Public Function LimitStringLength(ByVal Text As String, ByVal MaxLength As Integer) As String
        If Text Is Nothing Then Return ""
        If Text.Length <= MaxLength Then Return Text
        Return Text.Substring(0, MaxLength - 3) & "..."
    End Function

    Public Function ConvertSize(ByVal Bytes As Long) As String
        If Bytes >= 1048576 Then Return (Bytes / 1048576).ToString("0.00") & " MB"
        If Bytes >= 1024 Then Return (Bytes / 1024).ToString("0.00") & " KB"
        Return Bytes & " bytes"
    End Function

    Public Function CompareDates(ByVal Value As Date, ByVal PrevDate As Object, ByVal NextDate As Object, ByVal FormState As FormStates, ByVal Purpose As Purposes, Optional ByVal GridRow As DataRow = Nothing) As clsCompareResult
        Return New clsCompareResult(Value, PrevDate, NextDate, FormState, Purpose, GridRow).CompareDates()
    End Function

    ''' <summary>
    ''' Sorts the list by the clicked column; a second click on the same column reverses the
    ''' order. Returns the column to pass on the next call.
    ''' </summary>
    Public Function SortListItems(ByVal List As ListView, ByVal SortingColumn As ColumnHeader, ByVal e As ColumnClickEventArgs) As ColumnHeader
        Dim NewColumn As ColumnHeader = List.Columns(e.Column)
        Dim Order As SortOrder = SortOrder.Ascending
        If NewColumn Is SortingColumn AndAlso SortingColumn.Text.StartsWith("> ") Then Order = SortOrder.Descending
        If SortingColumn IsNot Nothing Then SortingColumn.Text = SortingColumn.Text.TrimStart(">"c, "<"c, " "c)
        NewColumn.Text = If(Order = SortOrder.Ascending, "> ", "< ") & NewColumn.Text
        List.ListViewItemSorter = New ListViewComparer(e.Column, Order)
        List.Sort()
        Return NewColumn
    End Function

#End Region

#Region " Validation "

    Public Const EmailHint As String = "email@example.com"
    Public Const WebSiteHint As String = "www.example.com"

    ''' <summary>
    ''' Greek tax number: 9 digits, the last being the check digit (sum of the first eight
    ''' weighted by 2^8..2^1, mod 11, mod 10).
    ''' </summary>
    Public Function CheckAFM(ByVal Value As String) As Boolean
        Value = Trim(If(Value, ""))
        If Not Regex.IsMatch(Value, "^[0-9]{9}$") OrElse Value = "000000000" Then Return False
        Dim Sum As Integer = 0
        For i As Integer = 0 To 7
            Sum += CInt(Value.Substring(i, 1)) << (8 - i)
        Next
        Return (Sum Mod 11) Mod 10 = CInt(Value.Substring(8, 1))
    End Function

    Public Function CheckEmailAddress(ByVal Value As String) As Boolean
        Return Regex.IsMatch(Trim(If(Value, "")), "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    Public Function CheckURL(ByVal Value As String) As Boolean
        Return Regex.IsMatch(Trim(If(Value, "")), "^((https?|ftp)://)?([\w-]+\.)+[\w-]{2,}(:\d+)?(/\S*)?$", RegexOptions.IgnoreCase)
    End Function

    Public Function PhoneNumberOK(ByVal Value As String) As Boolean
        Dim Digits As String = Regex.Replace(If(Value, ""), "[\s\-\(\)\.]", "")
        Return Regex.IsMatch(Digits, "^\+?[0-9]{7,15}$")
    End Function

    ''' <summary>IBAN check: letters to numbers after moving the first four characters, mod 97 = 1.</summary>
    Public Function IBANOK(ByVal Value As String) As Boolean
        Dim IBAN As String = Regex.Replace(If(Value, ""), "\s", "").ToUpperInvariant
        If Not Regex.IsMatch(IBAN, "^[A-Z]{2}[0-9]{2}[A-Z0-9]{11,30}$") Then Return False
        Dim Remainder As Integer = 0
        For Each c As Char In IBAN.Substring(4) & IBAN.Substring(0, 4)
            Dim Part As String = If(Char.IsDigit(c), c.ToString, (AscW(c) - 55).ToString)
            For Each d As Char In Part
                Remainder = (Remainder * 10 + (AscW(d) - 48)) Mod 97
            Next
        Next
        Return Remainder = 1
    End Function

    ''' <summary>Extensions (with the dot) of the documents a member's file may hold.</summary>
    Public AllowedDocTypes() As String = {".pdf", ".doc", ".docx", ".rtf", ".txt", ".odt", ".xls", ".xlsx", ".ods", ".jpg", ".jpeg", ".png", ".tif", ".tiff"}

    Public Function DocumentAllowed(ByVal Extension As String) As Boolean
        For Each DocType As String In AllowedDocTypes
            If String.Equals(DocType, Extension, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

#End Region

#Region " Tax, stamp and MTPY tables "

    ' Withholding tax on payments to suppliers; the five arrays are parallel. Whole-number
    ' percents, because the statements filter with "TaxPercent=" & value.
    Public TaxPercents() As Decimal = {1D, 3D, 4D, 8D, 20D}
    Public TaxPurposes() As TaxTypes = {TaxTypes.Regular, TaxTypes.Regular, TaxTypes.Regular, TaxTypes.Regular, TaxTypes.FreeLance}
    Public TaxLabels() As String = {"Υγρά καύσιμα", "Τεχνικά έργα", "Προμήθεια αγαθών", "Παροχή υπηρεσιών", "Ελεύθερα επαγγέλματα"}
    Public TaxVisibles() As Boolean = {True, True, True, True, True}

    ' Withholding tax on expense receipts (ΑΠΔ); (0) is the organisation's default.
    Public TaxAPDPercents() As Decimal = {20D}
    Public TaxAPDVisibles() As Boolean = {True}

    ' Stamp duty on expense receipts: (1) is the default rate; StampsForTax holds the stamp part
    ' and StampsForOGA the OGA part of each rate ((0) low, (1) normal).
    Public StampPercents() As Decimal = {2.4D, 3.6D, 0D}
    Public StampLabels() As String = {"Πώληση αγαθών", "Παροχή υπηρεσιών", "Χωρίς χαρτόσημο"}
    Public StampVisibles() As Boolean = {True, True, True}
    Public StampPurposes() As StampTypes = {StampTypes.Products, StampTypes.Services, StampTypes.Services}
    Public StampsForTax() As Decimal = {2D, 3D, 0D}
    Public StampsForOGA() As Decimal = {0.4D, 0.6D, 0D}

    ' Μ.Τ.Π.Υ. deduction, its stamp and the OGA on that stamp; parallel arrays.
    Public MTPYPercents() As Decimal = {4D}
    Public MTPYVisibles() As Boolean = {True}
    Public MTPYStampPercents() As Decimal = {3D}
    Public MTPYOGAPercents() As Decimal = {20D}

    ''' <summary>Filled by frmTaxTempStatements (ReDim) with the bimonthly periods.</summary>
    Public BiMonthStarts() As String
    Public BiMonthEnds() As String

    Public Function GetTaxLabel(ByVal TaxPercent As Decimal) As String
        For i As Integer = 0 To TaxPercents.Length - 1
            If TaxPercents(i) = TaxPercent Then Return TaxLabels(i)
        Next
        Return ""
    End Function

#End Region

#Region " Reports "

    ''' <summary>Default report captions; frmTranslations reads exactly these twelve keys.</summary>
    Public DefaultNames As Hashtable

    ''' <summary>Asks for a file name and writes the report there as PDF.</summary>
    Public Sub SaveReportAs(ByVal Report As StiReport, ByVal Dialog As SaveFileDialog, Optional ByVal SuggestedName As String = "")
        Dialog.FileName = SuggestedName
        If Dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        Exc = ""
        Try
            Report.ExportDocument(StiExportFormat.Pdf, Dialog.FileName, New StiPdfExportSettings)
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, "myMod", Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Fills the organisation header (txtOrgTitle, txtOrgAddress, txtOrgAFM, txtOrgDOY,
    ''' txtPhoneFax, txtEmail, txtWeb) of a loaded layout; components the layout lacks are
    ''' skipped.
    ''' </summary>
    Public Sub SetOrganizationHeader(ByVal Report As StiReport)
        If Organization Is Nothing Then Exit Sub
        Dim PhoneFax As String = ""
        If Organization.Phone.Length > 0 And Organization.Fax.Length > 0 And Organization.Fax = Organization.Phone Then
            PhoneFax = "Τηλ/Fax: " & Organization.Phone
        Else
            If Organization.Phone.Length > 0 Then PhoneFax = "Τηλ.: " & Organization.Phone
            If Organization.Fax.Length > 0 Then PhoneFax = Trim(PhoneFax & "    Fax: " & Organization.Fax)
        End If
        For Each Component As StiComponent In Report.GetComponents()
            Dim Txt As StiText = TryCast(Component, StiText)
            If Txt Is Nothing Then Continue For
            Select Case Txt.Name
                Case "txtOrgTitle"
                    Txt.Text = Organization.Title.Replace(vbCrLf, "<br>").Replace(vbCr, "<br>")
                Case "txtOrgAddress"
                    Txt.Text = Trim(Organization.Address & " " & Organization.City)
                Case "txtOrgAFM"
                    Txt.Text = Organization.AFM
                Case "txtOrgDOY"
                    Txt.Text = Organization.DOY
                Case "txtPhoneFax"
                    Txt.Text = PhoneFax
                Case "txtEmail"
                    Txt.Text = If(Organization.Email.Length > 0, "Email: " & Organization.Email, "")
                Case "txtWeb"
                    Txt.Text = If(Organization.WebSite.Length > 0, "Web site: " & Organization.WebSite, "")
            End Select
        Next
    End Sub

#End Region

#Region " Paths, settings and clipboards "

    ''' <summary>Folder of the client files, ending with "\".</summary>
    Public ClientsPath As String = ""
    ''' <summary>Documents and photos of the open client (no trailing "\").</summary>
    Public ClientDocumentsPath As String = ""
    Public ClientPhotosPath As String = ""
    Public ClientsList As dsClients
    Public DataTemplates As dsTemplates
    Public MemberSettings As dsMemberSettings
    Public FriendSettings As dsMemberSettings
    ''' <summary>Filled by FrmMembersReport itself.</summary>
    Public MemberDataFields() As String
    Public CopiedPrices As List(Of DataGridViewRow)
    Public CopiedBudgetItems As List(Of cBudgetCode)

#End Region

#Region " Web services "

    Public LOGSrvc As ERRLOG.logerr
    Public WFSercice As WFlow.workflow
    Public Const RegPSW As String = "ZLReg#2011"
    Public Const TimerServicePSW As String = "ZLTime#2011"
    Public Const ErrLogPSWD As String = "ZLErr#2011"
    Public Const WFPassword As String = "ZLWf#2011"
    Public Const ZipPassword As String = "ZLZip#2011"

    Public Sub CreateWFService()
        WFSercice = New WFlow.workflow
    End Sub

    ''' <summary>Download address of the update package for this installation.</summary>
    Public Function GetRemotePathForUpdateNew() As String
        Return clsSettings.UpdatesDownloadURL & "?regnum=" & Uri.EscapeDataString(If(RegNumber, "")) &
            "&machineid=" & Uri.EscapeDataString(If(Licensing.GetFingerPrint(), ""))
    End Function

#End Region

#Region " Start, connect, disconnect "

    ''' <summary>
    ''' Runs in frmMain's constructor before its designer code: folders, shared objects, licence
    ''' state, the clients folder and lists, captions, and the error-log service.
    ''' </summary>
    Public Sub PrepareVars()
        GreekCulture()
        For Each Folder As String In {clsSettings.AppDataPath, clsSettings.TempPath, clsSettings.TemplatesPath}
            Try
                If Not IO.Directory.Exists(Folder) Then IO.Directory.CreateDirectory(Folder)
            Catch ex As Exception
                LogError(New System.Diagnostics.StackTrace, "myMod", ex.Message, "")
            End Try
        Next

        Exc = ""
        LoadedForms = New Collection
        Conn = New VistaDBConnection
        cmdSP = New VistaDBCommand
        cmdTXT = New VistaDBCommand
        adGen = New VistaDBDataAdapter
        dsGen = New DataSet
        cmdSP.Connection = Conn
        cmdTXT.Connection = Conn
        cmdSP.CommandType = CommandType.StoredProcedure
        cmdTXT.CommandType = CommandType.Text

        ' An unreadable license.lic counts as not registered.
        Licensing = New Globals.clsLicensing
        Try
            IsRegistered = Licensing.IsRegistered()
            RegNumber = Licensing.GetRegNumber()
            RegEmail = Licensing.GetLicenseEmail()
        Catch ex As Exception
            IsRegistered = False
        End Try

        ClientsPath = ""
        Try
            If IO.File.Exists(clsSettings.AppDataPath & "\dsParams.xsd") Then
                Dim Params As New dsParams
                Params.ReadXml(clsSettings.AppDataPath & "\dsParams.xsd", XmlReadMode.Auto)
                If Params.Tables("tblParams").Rows.Count > 0 AndAlso Not IsDBNull(Params.Tables("tblParams").Rows(0)("ClientsPath")) Then
                    ClientsPath = CStr(Params.Tables("tblParams").Rows(0)("ClientsPath"))
                End If
            End If
            ClientsList = New dsClients
            If ClientsPath.Length > 0 AndAlso IO.File.Exists(ClientsPath & "dsClients.xsd") Then
                ClientsList.ReadXml(ClientsPath & "dsClients.xsd", XmlReadMode.Auto)
            End If
            DataTemplates = New dsTemplates
            If IO.File.Exists(clsSettings.TemplatesPath & "\dsTemplates.xsd") Then
                DataTemplates.ReadXml(clsSettings.TemplatesPath & "\dsTemplates.xsd", XmlReadMode.Auto)
            End If
            MemberSettings = New dsMemberSettings
            If IO.File.Exists(clsSettings.AppDataPath & "\dsMemberSettings.xsd") Then
                MemberSettings.ReadXml(clsSettings.AppDataPath & "\dsMemberSettings.xsd", XmlReadMode.Auto)
            End If
            FriendSettings = New dsMemberSettings
            If IO.File.Exists(clsSettings.AppDataPath & "\dsFriendSettings.xsd") Then
                FriendSettings.ReadXml(clsSettings.AppDataPath & "\dsFriendSettings.xsd", XmlReadMode.Auto)
            End If
        Catch ex As Exception
            LogError(New System.Diagnostics.StackTrace, "myMod", ex.Message, "")
        End Try

        DefaultNames = New Hashtable
        With DefaultNames
            .Add("LabelOutcome", "ΕΞΟΔΑ")
            .Add("LabelIncome", "ΕΣΟΔΑ")
            .Add("LabelLabors", "ΕΡΓΑ")
            .Add("LabelLabor", "ΕΡΓΟ")
            .Add("LabelInStats", "ΣΤΑΤΙΣΤΙΚΑ ΕΣΟΔΩΝ")
            .Add("LabelOutStats", "ΣΤΑΤΙΣΤΙΚΑ ΕΞΟΔΩΝ")
            .Add("SignPresident", "Ο ΠΡΟΕΔΡΟΣ")
            .Add("SignSecretary", "Ο ΓΕΝ. ΓΡΑΜΜΑΤΕΑΣ")
            .Add("SignTeasurer", "Ο ΤΑΜΙΑΣ")
            .Add("SignAccountant", "Ο ΛΟΓΙΣΤΗΣ")
            .Add("SignMembers", "ΤΑ ΜΕΛΗ")
            .Add("LabelDS", "ΤΟ ΔΙΟΙΚΗΤΙΚΟ ΣΥΜΒΟΥΛΙΟ")
        End With
        LoadUserActionTitles()

        LOGSrvc = New ERRLOG.logerr
        LOGSrvc.Url = clsSettings.ErrorLogServiceURL
    End Sub

    ''' <summary>
    ''' Opens the client file that frmClientsList put in Conn.ConnectionString: brings it up to
    ''' date, loads the organisation, its budget years and captions, logs the user in (frmPassword
    ''' when tblUsers has users) and shows frmLogin for the budget year; closing that dialog
    ''' enables the menus.
    ''' </summary>
    Public Sub Connect()
        Dim UsersCount As Integer = 0
        Dim LogValue As Object = Nothing
        Exc = ""
        Try
            ClearDataset()
            cmdSP.Parameters.Clear()
            cmdTXT.Parameters.Clear()
            Conn.Open()
            UpdateDatabase()
            cmdSP.CommandText = "usp_GetOrganizationDetails"
            adGen.SelectCommand = cmdSP
            adGen.Fill(dsGen, "org")
            Organization = New clsOrganization(dsGen.Tables("org").Rows(0))
            Organization.Data = dsGen.Tables("org").Rows(0)
            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT idBudget, BudgetYear, isActive, isClosed FROM tblBudgets ORDER BY BudgetYear DESC"
            adGen.Fill(dsGen, "budgets")
            Organization.tblBudgets = dsGen.Tables("budgets")
            cmdTXT.CommandText = "SELECT TOP 1 * FROM Translations"
            adGen.Fill(dsGen, "translations")
            Organization.tblTranslations = dsGen.Tables("translations")
            Organization.Budget = New cBudget
            cmdTXT.CommandText = "SELECT TOP 1 enableLog FROM tblConfig"
            LogValue = cmdTXT.ExecuteScalar()
            EnableLogging = LogValue IsNot Nothing AndAlso Not IsDBNull(LogValue) AndAlso CBool(LogValue)
            cmdTXT.CommandText = "SELECT COUNT(idUser) FROM tblUsers"
            UsersCount = CInt(cmdTXT.ExecuteScalar())
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            Organization = Nothing
            LogError(New System.Diagnostics.StackTrace, "myMod", Exc, "")
            MsgBox("Το αρχείο δεδομένων δεν ήταν δυνατό να ανοίξει." & vbCrLf & Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' The password identifies the user. A closed dialog leaves the client unopened.
        If UsersCount > 0 Then
            Dim Password As New frmPassword
            Password.StartPosition = FormStartPosition.CenterScreen
            Password.ShowDialog(fMain)
            If Not Password.AllowLogin Then
                LoggedUser = Nothing
                Organization = Nothing
                Exit Sub
            End If
        Else
            LoggedUser = New cUser
        End If

        ClientLoaded = True
        ClientDocumentsPath = ClientsPath & Organization.AFM & "\Documents"
        ClientPhotosPath = ClientsPath & Organization.AFM & "\Photos"
        Try
            IO.Directory.CreateDirectory(ClientDocumentsPath)
            IO.Directory.CreateDirectory(ClientPhotosPath)
        Catch ex As Exception
            LogError(New System.Diagnostics.StackTrace, "myMod", ex.Message, LoggedUser.Fullname)
        End Try
        If fClientsList IsNot Nothing Then
            fClientsList.Close()
            fClientsList = Nothing
        End If

        fMain.cboBudgetYears.Items.Clear()
        For Each Row As DataRow In Organization.tblBudgets.Rows
            Dim Item As New cComboItem(CStr(Row("BudgetYear")), CInt(Row("BudgetYear")))
            Item.Tag = Row("idBudget")
            Item.IsActive = CBool(Row("isActive"))
            Item.IsClosed = CBool(Row("isClosed"))
            fMain.cboBudgetYears.Items.Add(Item)
        Next
        fMain.stUser.Text = Organization.Title.Replace(vbCrLf, " ") & "  |  Χρήστης: " &
            If(LoggedUser.Fullname.Length > 0, LoggedUser.Fullname, "Διαχειριστής")
        fMain.stBudgetYear.Text = ""

        ShowBudgetYearDialog()
    End Sub

    Private Sub ShowBudgetYearDialog()
        fLogin = New frmLogin
        ' Made a child of the main window before it is shown (its Load sets the same parent):
        ' Mono cannot turn an already created window into an MDI child.
        fLogin.MdiParent = fMain
        fLogin.StartPosition = FormStartPosition.CenterScreen
        fLogin.PopulateBudgetsCombo()
        fLogin.Show()
    End Sub

    ''' <summary>
    ''' Menus of a connected session; frmLogin then sets the ones that depend on the budget year.
    ''' </summary>
    Public Sub EnableMenus()
        With fMain
            .mnuConnect.Enabled = False
            .mnuDisconnect.Enabled = True
            .mnuAdmin.Enabled = True
            .mnuCatalog.Enabled = True
            .mnuOrganization.Enabled = LoggedUser.IsAdmin
            .mnuChangeNames.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
            .mnuDefaultReason.Enabled = LoggedUser.IsAdmin Or LoggedUser.EditData
            .mnuUsers.Enabled = LoggedUser.IsAdmin
            .mnuLog.Enabled = LoggedUser.IsAdmin
            .mnuErrorLog.Enabled = True
            .mnuExecSQL.Enabled = LoggedUser.IsAdmin
            .cboBudgetYears.Visible = .cboBudgetYears.Items.Count > 0
        End With
    End Sub

    ''' <summary>
    ''' Closes the child windows, ends the session and leaves only what works without a client
    ''' file.
    ''' </summary>
    Public Sub Disconnect()
        If fMain Is Nothing Then Exit Sub
        CloseChildForms()
        If Conn IsNot Nothing AndAlso Conn.State = ConnectionState.Open Then Conn.Close()
        Organization = Nothing
        LoggedUser = Nothing
        ClientLoaded = False
        EnableLogging = False
        FirstBudgetSelected = False
        ClientDocumentsPath = ""
        ClientPhotosPath = ""
        With fMain
            .mnuConnect.Enabled = IO.Directory.Exists(ClientsPath)
            .mnuDisconnect.Enabled = False
            .mnuCashDesk.Enabled = False
            .mnuTools.Enabled = False
            .mnuAdmin.Enabled = False
            .mnuClientsPath.Enabled = True
            .mnuPriceList.Enabled = False
            .btnMembers.Enabled = False
            .btnFriends.Enabled = False
            .btnSuppliers.Enabled = False
            .btnBudget.Enabled = False
            .btnCashBook.Enabled = False
            .cboBudgetYears.Items.Clear()
            .cboBudgetYears.Visible = False
            .stUser.Text = "Χωρίς σύνδεση"
            .stBudgetYear.Text = ""
        End With
        ActivatedForm = Nothing
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Switches the session to another budget year (Item.ID is the year), through frmLogin so
    ''' that the menus follow the same rules as at log-in.
    ''' </summary>
    Public Sub ChangeBudgetYear(ByVal Item As cComboItem, ByVal CloseForms As Boolean)
        If Item Is Nothing OrElse Organization Is Nothing Then Exit Sub
        If CloseForms AndAlso Not CloseChildForms() Then Exit Sub
        ShowBudgetYearDialog()
        For Each YearItem As cComboItem In fLogin.cboBudgetYear.Items
            If CInt(YearItem.Tag) = Item.ID Then fLogin.cboBudgetYear.SelectedItem = YearItem
        Next
        fLogin.btnEnter.PerformClick()
    End Sub

#End Region

#Region " Windows of the program "

    Public fMain As frmMain
    Public fLogin As frmLogin
    Public fRegister As frmRegister
    Public fInfo As frmInfo
    Public fAPD As frmAPD
    Public fAllMembersRecordsReport As frmAllMembersRecordsReport
    Public fAnalisysReport As frmAnalisysReport
    Public fAssessment As frmAssessment
    Public fAsset As frmAsset
    Public fAssetsHistoryReport As frmAssetsHistoryReport
    Public fAssetsIndex As frmAssetsIndex
    Public fAssetsReport As frmAssetsReport
    Public fBill As frmBill
    Public fBillHistReport As frmBillHistReport
    Public fBillHistory As frmBillHistory
    Public fBills As frmBills
    Public fBillsReport As frmBillsReport
    Public fBook As frmBook
    Public fBooksIndex As frmBooksIndex
    Public fBooksReport As frmBooksReport
    Public fBorrowReturn As frmBorrowReturn
    Public fBorrowsReport As frmBorrowsReport
    Public fBudget As frmBudget
    Public fBudgetCodes As frmBudgetCodes
    Public fBudgetCodesList As frmBudgetCodesList
    Public fBudgetDraft As frmBudgetDraft
    Public fBudgetDraftReport As frmBudgetDraftReport
    Public fBudgetDrawing As frmBudgetDrawing
    Public fBudgetHistory As frmBudgetHistory
    Public fBudgetImage As frmBudgetImage
    Public fBudgetModifs As frmBudgetModifs
    Public fBudgetReport As frmBudgetReport
    Public fCancellation As frmCancellation
    Public fCancellationIndex As frmCancellationIndex
    Public fCashBook As frmCashBook
    Public fCashReportFriends As frmCashReport
    Public fCashReportMems As frmCashReport
    Public fCharge As frmCharge
    Public fChargesReport As frmChargesReport
    Public fClientsList As frmClientsList
    Public fClientsPath As frmClientsPath
    Public fDataMapping As frmDataMapping
    Public fDefaultReason As frmDefaultReason
    Public fDeposit As frmDeposit
    Public fDeposits As frmDeposits
    Public fDepositsReport As frmDepositsReport
    Public fEditClient As frmEditClient
    Public fErrorLog As frmErrorLog
    Public fExporter As frmExporter
    Public fFriend As frmMember
    Public fFriendFields As frmPersonFields
    Public fFriendPhoto As frmMemberPhoto
    Public fFriendRecord As frmMemberRecord
    Public fFriendsIndex As frmMembersIndex
    Public fFriendsReport As frmMembersReport
    Public fGroupInOut As frmGroupInOut
    Public fIKA As frmIKA
    Public fIKACertifReport As frmCertifReport
    Public fIKACertificates As frmIKACertificates
    Public fIKAStatementReport As frmIKAStatementReport
    Public fInOutReport As frmInOutReport
    Public fIncome As frmIncome
    Public fIncomeReason As frmIncomeReason
    Public fLabels As frmLabels
    Public fLaborOutcomes As frmLaborOutcomes
    Public fLogReport As frmLogReport
    Public fLogger As frmLogger
    Public fLookupAssetCategories As frmLookups
    Public fLookupAssetSources As frmLookups
    Public fLookupAssetStates As frmLookups
    Public fLookupAuthors As frmLookups
    Public fLookupBankAccounts As frmLookups
    Public fLookupFundSources As frmLookups
    Public fLookupIncomeSources As frmLookups
    Public fLookupIncomeTypes As frmLookups
    Public fLookupInvoiceTypes As frmLookups
    Public fLookupOutcomeTypes As frmLookups
    Public fLookupSupplierCategories As frmLookups
    Public fLookupTags As frmLookups
    Public fMTPY As frmMTPY
    Public fMTPYCertifReport As frmCertifReport
    Public fMTPYCertificates As frmMTPYCertificates
    Public fMTPYStatementReport As frmMTPYStatementReport
    Public fMember As frmMember
    Public fMemberFields As frmPersonFields
    Public fMemberPhoto As frmMemberPhoto
    Public fMemberPriceSttings As frmMemberPriceSttings
    Public fMemberRecord As frmMemberRecord
    Public fMemberRecordReport As frmMemberRecordReport
    Public fMemberSettings As frmMemberSettings
    Public fMembersIndex As frmMembersIndex
    Public fMembersReport As frmMembersReport
    Public fModifyBudget As frmModifyBudget
    Public fMovements As frmMovements
    Public fMovementsAnalisys As frmMovementsAnalisys
    Public fMovesByReason As frmMovesByReason
    Public fNewDatabase As frmNewDatabase
    Public fOrganization As frmOrganization
    Public fOutcome As frmOutcome
    Public fOutcomeAPD As frmOutcomeAPD
    Public fOutcomeIKA As frmOutcomeIKA
    Public fOutcomeLabor As frmOutcomeLabor
    Public fOutcomeMTPY As frmOutcomeMTPY
    Public fOutcomeMulti As frmOutcomeMulti
    Public fOutcomeReason As frmOutcomeReason
    Public fOutcomeTax As frmOutcomeTax
    Public fOutcomeTaxTemp As frmOutcomeTaxTemp
    Public fPDAs As frmPDAs
    Public fPriceItem As frmPriceItem
    Public fPriceList As frmPriceList
    Public fPriceListReport As frmPriceListReport
    Public fReceipTemplates As frmReceipTemplates
    Public fReceipt As frmReceipt
    Public fReceiptIndex As frmReceiptIndex
    Public fReceiptsReport As frmReceiptsReport
    Public fReceptDesigner As frmReceptDesigner
    Public fRegistrationInfo As frmRegistrationInfo
    Public fRejectReason As frmRejectReason
    Public fReportView As frmReportView
    Public fRestAnalysis As frmRestAnalysis
    Public fSQLScript As frmSQLScript
    Public fStatementReport As frmStatementReport
    Public fStatementTempReport As frmStatementTempReport
    Public fSumCodes As frmSumCodes
    Public fSupCustReport As frmSupCustReport
    Public fSupplier As frmSupplier
    Public fSuppliers As frmSuppliers
    Public fTaxCertifReport As frmTaxCertifReport
    Public fTaxCertificates As frmTaxCertificates
    Public fTaxStatements As frmTaxStatements
    Public fTaxTempStatements As frmTaxTempStatements
    Public fTempTaxStatement As frmTempTaxStatement
    Public fTemplate As frmTemplate
    Public fUpdates As frmUpdates
    Public fUsers As frmUsers
    Public fVouchers As frmVouchers
    Public fWFAssignments As frmWFAssignments
    Public fWFLabor As frmWFLabor
    Public fWFSendReceive As frmWFSendReceive
    Public fWithdrawal As frmWithdrawal
    Public fWithdrawals As frmWithdrawals
    Public fWithdrawalsReport As frmWithdrawalsReport

#End Region

End Module
