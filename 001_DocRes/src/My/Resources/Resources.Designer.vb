Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DocRes.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AddFLDsMemsFriends() As String
            Get
                Return ResourceManager.GetString("AddFLDsMemsFriends", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AddLaborOutcomes() As String
            Get
                Return ResourceManager.GetString("AddLaborOutcomes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AddMTPYOutcomesTemp() As String
            Get
                Return ResourceManager.GetString("AddMTPYOutcomesTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AddMTPYtblOutcomes() As String
            Get
                Return ResourceManager.GetString("AddMTPYtblOutcomes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property vallevik() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("vallevik", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property AlterLookupSuppliers() As String
            Get
                Return ResourceManager.GetString("AlterLookupSuppliers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterMemFriendPrices() As String
            Get
                Return ResourceManager.GetString("AlterMemFriendPrices", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterOrganization() As String
            Get
                Return ResourceManager.GetString("AlterOrganization", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterOutcomes() As String
            Get
                Return ResourceManager.GetString("AlterOutcomes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterOutcomesStamps() As String
            Get
                Return ResourceManager.GetString("AlterOutcomesStamps", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterOutcomesTemp() As String
            Get
                Return ResourceManager.GetString("AlterOutcomesTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterPriceList() As String
            Get
                Return ResourceManager.GetString("AlterPriceList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AltertblAPDs() As String
            Get
                Return ResourceManager.GetString("AltertblAPDs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AltertblBills() As String
            Get
                Return ResourceManager.GetString("AltertblBills", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AlterTblIncomes() As String
            Get
                Return ResourceManager.GetString("AlterTblIncomes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AltertblMembers() As String
            Get
                Return ResourceManager.GetString("AltertblMembers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AltertblUsers() As String
            Get
                Return ResourceManager.GetString("AltertblUsers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AssetsTemp() As String
            Get
                Return ResourceManager.GetString("AssetsTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property assoc() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("assoc", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property BankAccounts() As String
            Get
                Return ResourceManager.GetString("BankAccounts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BebParForou() As String
            Get
                Return ResourceManager.GetString("BebParForou", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BookAuthors() As String
            Get
                Return ResourceManager.GetString("BookAuthors", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BookBorrows() As String
            Get
                Return ResourceManager.GetString("BookBorrows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BookTags() As String
            Get
                Return ResourceManager.GetString("BookTags", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BudgetsHistory() As String
            Get
                Return ResourceManager.GetString("BudgetsHistory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BudgetsHistoryDet() As String
            Get
                Return ResourceManager.GetString("BudgetsHistoryDet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Charges() As String
            Get
                Return ResourceManager.GetString("Charges", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property checkupdates() As String
            Get
                Return ResourceManager.GetString("checkupdates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property churches() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("churches", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property CreateAggregates() As String
            Get
                Return ResourceManager.GetString("CreateAggregates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property dancepol() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("dancepol", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property dbdefault() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("dbdefault", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property Deposits() As String
            Get
                Return ResourceManager.GetString("Deposits", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DiavivApol() As String
            Get
                Return ResourceManager.GetString("DiavivApol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DiavivProypol() As String
            Get
                Return ResourceManager.GetString("DiavivProypol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property selreza() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("selreza", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property ellerix() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ellerix", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property EisEkPresProyp() As String
            Get
                Return ResourceManager.GetString("EisEkPresProyp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EisEkthProedApol() As String
            Get
                Return ResourceManager.GetString("EisEkthProedApol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EisEkthProypol() As String
            Get
                Return ResourceManager.GetString("EisEkthProypol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ekpaideftikoi() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ekpaideftikoi", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property elverex() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("elverex", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property empsyllog() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("empsyllog", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property EthTamiaSyl() As String
            Get
                Return ResourceManager.GetString("EthTamiaSyl", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property failconnect() As String
            Get
                Return ResourceManager.GetString("failconnect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FriendFields() As String
            Get
                Return ResourceManager.GetString("FriendFields", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FriendPrices() As String
            Get
                Return ResourceManager.GetString("FriendPrices", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property function_Friend() As String
            Get
                Return ResourceManager.GetString("function_Friend", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GnostSynthDikSymb() As String
            Get
                Return ResourceManager.GetString("GnostSynthDikSymb", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property hunters() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("hunters", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property IKACertif() As String
            Get
                Return ResourceManager.GetString("IKACertif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IKACertifItems() As String
            Get
                Return ResourceManager.GetString("IKACertifItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IKAStatementItems() As String
            Get
                Return ResourceManager.GetString("IKAStatementItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IKAStatements() As String
            Get
                Return ResourceManager.GetString("IKAStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IncomesTemp() As String
            Get
                Return ResourceManager.GetString("IncomesTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InOutGroupItems() As String
            Get
                Return ResourceManager.GetString("InOutGroupItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InOutGroups() As String
            Get
                Return ResourceManager.GetString("InOutGroups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property klirypotr() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("klirypotr", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property LaborOutcomes() As String
            Get
                Return ResourceManager.GetString("LaborOutcomes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pritenia() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("pritenia", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property torrezo() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("torrezo", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property LookupAssetCategory() As String
            Get
                Return ResourceManager.GetString("LookupAssetCategory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LookupAssetSources() As String
            Get
                Return ResourceManager.GetString("LookupAssetSources", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LookupAssetStates() As String
            Get
                Return ResourceManager.GetString("LookupAssetStates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LookupAuthors() As String
            Get
                Return ResourceManager.GetString("LookupAuthors", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LookupBookTags() As String
            Get
                Return ResourceManager.GetString("LookupBookTags", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MemberFields() As String
            Get
                Return ResourceManager.GetString("MemberFields", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MemberPrices() As String
            Get
                Return ResourceManager.GetString("MemberPrices", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MembersDocuments() As String
            Get
                Return ResourceManager.GetString("MembersDocuments", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property quasano() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("quasano", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property MTPYCertif() As String
            Get
                Return ResourceManager.GetString("MTPYCertif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MTPYCertifItems() As String
            Get
                Return ResourceManager.GetString("MTPYCertifItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MTPYStatementItems() As String
            Get
                Return ResourceManager.GetString("MTPYStatementItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MTPYStatements() As String
            Get
                Return ResourceManager.GetString("MTPYStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pridetro() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("pridetro", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property belnerix() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("belnerix", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property noupdates() As String
            Get
                Return ResourceManager.GetString("noupdates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutcomesTemp() As String
            Get
                Return ResourceManager.GetString("OutcomesTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PraktAnalXrim() As String
            Get
                Return ResourceManager.GetString("PraktAnalXrim", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PraktElEpitropis() As String
            Get
                Return ResourceManager.GetString("PraktElEpitropis", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PraktLipsApof() As String
            Get
                Return ResourceManager.GetString("PraktLipsApof", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PriceList() As String
            Get
                Return ResourceManager.GetString("PriceList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReceiptFields() As String
            Get
                Return ResourceManager.GetString("ReceiptFields", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReceiptMemberFields() As String
            Get
                Return ResourceManager.GetString("ReceiptMemberFields", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReceiptTemplates() As String
            Get
                Return ResourceManager.GetString("ReceiptTemplates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property melvavex() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("melvavex", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property valrevio() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("valrevio", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property serviceclosed() As String
            Get
                Return ResourceManager.GetString("serviceclosed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property sp_GetOrganizationDetails() As String
            Get
                Return ResourceManager.GetString("sp_GetOrganizationDetails", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property sxepbasic() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("sxepbasic", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property tblAssetHistory() As String
            Get
                Return ResourceManager.GetString("tblAssetHistory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblAssets() As String
            Get
                Return ResourceManager.GetString("tblAssets", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblBills() As String
            Get
                Return ResourceManager.GetString("tblBills", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblBooks() As String
            Get
                Return ResourceManager.GetString("tblBooks", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblConfig() As String
            Get
                Return ResourceManager.GetString("tblConfig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblFriends() As String
            Get
                Return ResourceManager.GetString("tblFriends", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblInvoiceCancellations() As String
            Get
                Return ResourceManager.GetString("tblInvoiceCancellations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblLog() As String
            Get
                Return ResourceManager.GetString("tblLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblReceiptCancellations() As String
            Get
                Return ResourceManager.GetString("tblReceiptCancellations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblReceipts() As String
            Get
                Return ResourceManager.GetString("tblReceipts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblStatementItems() As String
            Get
                Return ResourceManager.GetString("tblStatementItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblTaxCertif() As String
            Get
                Return ResourceManager.GetString("tblTaxCertif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblTaxCertiftems() As String
            Get
                Return ResourceManager.GetString("tblTaxCertiftems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblTaxStatements() As String
            Get
                Return ResourceManager.GetString("tblTaxStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblTaxTempStatementItems() As String
            Get
                Return ResourceManager.GetString("tblTaxTempStatementItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tblTaxTempStatements() As String
            Get
                Return ResourceManager.GetString("tblTaxTempStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property aldevan() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("aldevan", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property Translations() As String
            Get
                Return ResourceManager.GetString("Translations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TropProypSyl() As String
            Get
                Return ResourceManager.GetString("TropProypSyl", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_BorrowReturnBook() As String
            Get
                Return ResourceManager.GetString("usp_BorrowReturnBook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CalculateTempTaxning() As String
            Get
                Return ResourceManager.GetString("usp_CalculateTempTaxning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CancelInvoice() As String
            Get
                Return ResourceManager.GetString("usp_CancelInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CancelReceipt() As String
            Get
                Return ResourceManager.GetString("usp_CancelReceipt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CheckReceiptForDeletion() As String
            Get
                Return ResourceManager.GetString("usp_CheckReceiptForDeletion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CloneReceipTemplate() As String
            Get
                Return ResourceManager.GetString("usp_CloneReceipTemplate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateAPD() As String
            Get
                Return ResourceManager.GetString("usp_CreateAPD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateAssetTemp() As String
            Get
                Return ResourceManager.GetString("usp_CreateAssetTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateBudget() As String
            Get
                Return ResourceManager.GetString("usp_CreateBudget", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateBudgetHistory() As String
            Get
                Return ResourceManager.GetString("usp_CreateBudgetHistory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateFriend() As String
            Get
                Return ResourceManager.GetString("usp_CreateFriend", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateIKACertificate() As String
            Get
                Return ResourceManager.GetString("usp_CreateIKACertificate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateIKAStatement() As String
            Get
                Return ResourceManager.GetString("usp_CreateIKAStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateIncomeInvoice() As String
            Get
                Return ResourceManager.GetString("usp_CreateIncomeInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateIncomeTemp() As String
            Get
                Return ResourceManager.GetString("usp_CreateIncomeTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateLookupItem() As String
            Get
                Return ResourceManager.GetString("usp_CreateLookupItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateMember() As String
            Get
                Return ResourceManager.GetString("usp_CreateMember", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateMTPYCertificate() As String
            Get
                Return ResourceManager.GetString("usp_CreateMTPYCertificate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateMTPYStatement() As String
            Get
                Return ResourceManager.GetString("usp_CreateMTPYStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateOutcomeAPDInvoice() As String
            Get
                Return ResourceManager.GetString("usp_CreateOutcomeAPDInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateOutcomeFromBill() As String
            Get
                Return ResourceManager.GetString("usp_CreateOutcomeFromBill", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateOutcomeInvoice() As String
            Get
                Return ResourceManager.GetString("usp_CreateOutcomeInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateOutcomeTemp() As String
            Get
                Return ResourceManager.GetString("usp_CreateOutcomeTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreatePersonsField() As String
            Get
                Return ResourceManager.GetString("usp_CreatePersonsField", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateReceipField() As String
            Get
                Return ResourceManager.GetString("usp_CreateReceipField", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateStatsItem() As String
            Get
                Return ResourceManager.GetString("usp_CreateStatsItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateSupplier() As String
            Get
                Return ResourceManager.GetString("usp_CreateSupplier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateTaxCertificate() As String
            Get
                Return ResourceManager.GetString("usp_CreateTaxCertificate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateTaxStatement() As String
            Get
                Return ResourceManager.GetString("usp_CreateTaxStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateTaxTempStatement() As String
            Get
                Return ResourceManager.GetString("usp_CreateTaxTempStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_CreateWFItem() As String
            Get
                Return ResourceManager.GetString("usp_CreateWFItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_DeleteBudget() As String
            Get
                Return ResourceManager.GetString("usp_DeleteBudget", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_DeleteLookupItem() As String
            Get
                Return ResourceManager.GetString("usp_DeleteLookupItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetAllMemsRecords() As String
            Get
                Return ResourceManager.GetString("usp_GetAllMemsRecords", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetAPDForReport() As String
            Get
                Return ResourceManager.GetString("usp_GetAPDForReport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetAsseLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetAsseLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetAssessment() As String
            Get
                Return ResourceManager.GetString("usp_GetAssessment", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetAssetsTemp() As String
            Get
                Return ResourceManager.GetString("usp_GetAssetsTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBook() As String
            Get
                Return ResourceManager.GetString("usp_GetBook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBookBorrows() As String
            Get
                Return ResourceManager.GetString("usp_GetBookBorrows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBookLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetBookLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudget() As String
            Get
                Return ResourceManager.GetString("usp_GetBudget", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetCodes() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetCodes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetCodesFUT() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetCodesFUT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetDrawing() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetDrawing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetForReport() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetForReport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetImage() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetImage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetInOut() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetInOut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgetModHistory() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgetModHistory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetBudgets() As String
            Get
                Return ResourceManager.GetString("usp_GetBudgets", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetCashBook() As String
            Get
                Return ResourceManager.GetString("usp_GetCashBook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetCharges() As String
            Get
                Return ResourceManager.GetString("usp_GetCharges", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetChargesCredits() As String
            Get
                Return ResourceManager.GetString("usp_GetChargesCredits", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetCodesNotUsed() As String
            Get
                Return ResourceManager.GetString("usp_GetCodesNotUsed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetContributions() As String
            Get
                Return ResourceManager.GetString("usp_GetContributions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetDataForUpload() As String
            Get
                Return ResourceManager.GetString("usp_GetDataForUpload", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetDeductions() As String
            Get
                Return ResourceManager.GetString("usp_GetDeductions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetDepositsLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetDepositsLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetHistBudgetForReport() As String
            Get
                Return ResourceManager.GetString("usp_GetHistBudgetForReport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIKACertificate() As String
            Get
                Return ResourceManager.GetString("usp_GetIKACertificate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIKACertificates() As String
            Get
                Return ResourceManager.GetString("usp_GetIKACertificates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIKAStatement() As String
            Get
                Return ResourceManager.GetString("usp_GetIKAStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIKAStatements() As String
            Get
                Return ResourceManager.GetString("usp_GetIKAStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIncomeLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetIncomeLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIncomeLookupsNew() As String
            Get
                Return ResourceManager.GetString("usp_GetIncomeLookupsNew", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIncomesByReason() As String
            Get
                Return ResourceManager.GetString("usp_GetIncomesByReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetIncomesTemp() As String
            Get
                Return ResourceManager.GetString("usp_GetIncomesTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetInOutGroups() As String
            Get
                Return ResourceManager.GetString("usp_GetInOutGroups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetInOutGroupsForReport() As String
            Get
                Return ResourceManager.GetString("usp_GetInOutGroupsForReport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetInOutStatistics() As String
            Get
                Return ResourceManager.GetString("usp_GetInOutStatistics", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetInvoiceCancellation() As String
            Get
                Return ResourceManager.GetString("usp_GetInvoiceCancellation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetLaborOutcomes() As String
            Get
                Return ResourceManager.GetString("usp_GetLaborOutcomes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetLookUp() As String
            Get
                Return ResourceManager.GetString("usp_GetLookUp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetMemFriendsIncomeCodes() As String
            Get
                Return ResourceManager.GetString("usp_GetMemFriendsIncomeCodes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetMovements() As String
            Get
                Return ResourceManager.GetString("usp_GetMovements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetMTPYCertificate() As String
            Get
                Return ResourceManager.GetString("usp_GetMTPYCertificate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetMTPYCertificates() As String
            Get
                Return ResourceManager.GetString("usp_GetMTPYCertificates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetMTPYStatement() As String
            Get
                Return ResourceManager.GetString("usp_GetMTPYStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetMTPYStatements() As String
            Get
                Return ResourceManager.GetString("usp_GetMTPYStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOrganizationDetails() As String
            Get
                Return ResourceManager.GetString("usp_GetOrganizationDetails", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOutcomeBudgetCodes() As String
            Get
                Return ResourceManager.GetString("usp_GetOutcomeBudgetCodes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOutcomeLaborLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetOutcomeLaborLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOutcomeLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetOutcomeLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOutcomeLookupsNew() As String
            Get
                Return ResourceManager.GetString("usp_GetOutcomeLookupsNew", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOutcomesByReason() As String
            Get
                Return ResourceManager.GetString("usp_GetOutcomesByReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetOutcomesTemp() As String
            Get
                Return ResourceManager.GetString("usp_GetOutcomesTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetPaidIKADeductions() As String
            Get
                Return ResourceManager.GetString("usp_GetPaidIKADeductions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetPaidMTPYDeductions() As String
            Get
                Return ResourceManager.GetString("usp_GetPaidMTPYDeductions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetPendingIKADeductions() As String
            Get
                Return ResourceManager.GetString("usp_GetPendingIKADeductions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetPendingMTPYDeductions() As String
            Get
                Return ResourceManager.GetString("usp_GetPendingMTPYDeductions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetPriceList() As String
            Get
                Return ResourceManager.GetString("usp_GetPriceList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetReceipt() As String
            Get
                Return ResourceManager.GetString("usp_GetReceipt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetReceiptCancellation() As String
            Get
                Return ResourceManager.GetString("usp_GetReceiptCancellation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetReceipTemplate() As String
            Get
                Return ResourceManager.GetString("usp_GetReceipTemplate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetReceiptForPrint() As String
            Get
                Return ResourceManager.GetString("usp_GetReceiptForPrint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetReceiptLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetReceiptLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetReceiptTemplates() As String
            Get
                Return ResourceManager.GetString("usp_GetReceiptTemplates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetStatsConfig() As String
            Get
                Return ResourceManager.GetString("usp_GetStatsConfig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetSupCustSumaries() As String
            Get
                Return ResourceManager.GetString("usp_GetSupCustSumaries", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetSuppliers() As String
            Get
                Return ResourceManager.GetString("usp_GetSuppliers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetSupplierSumary() As String
            Get
                Return ResourceManager.GetString("usp_GetSupplierSumary", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetTaxCertificate() As String
            Get
                Return ResourceManager.GetString("usp_GetTaxCertificate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetTaxCertificates() As String
            Get
                Return ResourceManager.GetString("usp_GetTaxCertificates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetTaxStatement() As String
            Get
                Return ResourceManager.GetString("usp_GetTaxStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetTaxStatements() As String
            Get
                Return ResourceManager.GetString("usp_GetTaxStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetTaxTempStatement() As String
            Get
                Return ResourceManager.GetString("usp_GetTaxTempStatement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetTaxTempStatements() As String
            Get
                Return ResourceManager.GetString("usp_GetTaxTempStatements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetUnbindedIncomeTypes() As String
            Get
                Return ResourceManager.GetString("usp_GetUnbindedIncomeTypes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetUnbindedOutcomeTypes() As String
            Get
                Return ResourceManager.GetString("usp_GetUnbindedOutcomeTypes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetVoucher() As String
            Get
                Return ResourceManager.GetString("usp_GetVoucher", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetWithdrawsLookups() As String
            Get
                Return ResourceManager.GetString("usp_GetWithdrawsLookups", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_GetWorkFlow() As String
            Get
                Return ResourceManager.GetString("usp_GetWorkFlow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_ImportAsset() As String
            Get
                Return ResourceManager.GetString("usp_ImportAsset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_ImportFriend() As String
            Get
                Return ResourceManager.GetString("usp_ImportFriend", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_ImportIncome() As String
            Get
                Return ResourceManager.GetString("usp_ImportIncome", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_ImportLaborOutcome() As String
            Get
                Return ResourceManager.GetString("usp_ImportLaborOutcome", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_ImportMember() As String
            Get
                Return ResourceManager.GetString("usp_ImportMember", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_ImportSupplier() As String
            Get
                Return ResourceManager.GetString("usp_ImportSupplier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_InitializeForAPD() As String
            Get
                Return ResourceManager.GetString("usp_InitializeForAPD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_LaborToOutcome() As String
            Get
                Return ResourceManager.GetString("usp_LaborToOutcome", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_LogUserAction() As String
            Get
                Return ResourceManager.GetString("usp_LogUserAction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_MoveNodeUpDown() As String
            Get
                Return ResourceManager.GetString("usp_MoveNodeUpDown", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveAsset() As String
            Get
                Return ResourceManager.GetString("usp_SaveAsset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveBill() As String
            Get
                Return ResourceManager.GetString("usp_SaveBill", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveBook() As String
            Get
                Return ResourceManager.GetString("usp_SaveBook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveCharge() As String
            Get
                Return ResourceManager.GetString("usp_SaveCharge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveDeposit() As String
            Get
                Return ResourceManager.GetString("usp_SaveDeposit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveMemberDocument() As String
            Get
                Return ResourceManager.GetString("usp_SaveMemberDocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SavePriceInList() As String
            Get
                Return ResourceManager.GetString("usp_SavePriceInList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveReceipt() As String
            Get
                Return ResourceManager.GetString("usp_SaveReceipt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveReceipTemplate() As String
            Get
                Return ResourceManager.GetString("usp_SaveReceipTemplate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveReceiptIncome() As String
            Get
                Return ResourceManager.GetString("usp_SaveReceiptIncome", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveStatsGroup() As String
            Get
                Return ResourceManager.GetString("usp_SaveStatsGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveTranslation() As String
            Get
                Return ResourceManager.GetString("usp_SaveTranslation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveUser() As String
            Get
                Return ResourceManager.GetString("usp_SaveUser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveWFLabor() As String
            Get
                Return ResourceManager.GetString("usp_SaveWFLabor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SaveWithdrawal() As String
            Get
                Return ResourceManager.GetString("usp_SaveWithdrawal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SetLookUpTitle() As String
            Get
                Return ResourceManager.GetString("usp_SetLookUpTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_SetOrganizationDetails() As String
            Get
                Return ResourceManager.GetString("usp_SetOrganizationDetails", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpateFriend() As String
            Get
                Return ResourceManager.GetString("usp_UpateFriend", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpateMember() As String
            Get
                Return ResourceManager.GetString("usp_UpateMember", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateAPD() As String
            Get
                Return ResourceManager.GetString("usp_UpdateAPD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateIncomeInvoice() As String
            Get
                Return ResourceManager.GetString("usp_UpdateIncomeInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateOutcomeAPDInvoice() As String
            Get
                Return ResourceManager.GetString("usp_UpdateOutcomeAPDInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateOutcomeInvoice() As String
            Get
                Return ResourceManager.GetString("usp_UpdateOutcomeInvoice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateReceiptIncome() As String
            Get
                Return ResourceManager.GetString("usp_UpdateReceiptIncome", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateSupplier() As String
            Get
                Return ResourceManager.GetString("usp_UpdateSupplier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property usp_UpdateTempTaxStatement() As String
            Get
                Return ResourceManager.GetString("usp_UpdateTempTaxStatement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property lorveren() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("lorveren", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property WithDrawals() As String
            Get
                Return ResourceManager.GetString("WithDrawals", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WorkFlowItems() As String
            Get
                Return ResourceManager.GetString("WorkFlowItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WorkFlowLabors() As String
            Get
                Return ResourceManager.GetString("WorkFlowLabors", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
