Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ReportRes.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property rptAllMembersRecords() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptAllMembersRecords", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptAPD() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptAPD", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptAssessment() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptAssessment", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptAssetHistory() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptAssetHistory", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptAssets() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptAssets", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBillHistory() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBillHistory", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBills() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBills", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBooks() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBooks", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBorrowsReport() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBorrowsReport", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBudget() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBudget", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBudgetDraft() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBudgetDraft", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptBudgetModifs() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptBudgetModifs", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptCashBookIncomes() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptCashBookIncomes", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptCashBookOutcomes() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptCashBookOutcomes", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptCashDetailed() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptCashDetailed", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptCharges() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptCharges", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptContributions() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptContributions", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptDeposits() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptDeposits", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptFirstBudget() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptFirstBudget", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptHMembers() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptHMembers", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptIKACertificate() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptIKACertificate", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptIKAStatement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptIKAStatement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptImageIncomes() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptImageIncomes", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptImageOutcomes() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptImageOutcomes", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptIncomeAnalysis() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptIncomeAnalysis", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptIncomesByReason() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptIncomesByReason", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptInOutGroupings() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptInOutGroupings", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptInOutStatistics() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptInOutStatistics", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptInvoiceCancellation() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptInvoiceCancellation", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptLabels() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptLabels", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptLaborOutcomes() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptLaborOutcomes", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptLaborOutcomesSimple() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptLaborOutcomesSimple", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptLOG() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptLOG", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptMemberRecord() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptMemberRecord", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptMovements() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptMovements", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptMTPYCertificate() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptMTPYCertificate", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptMTPYStatement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptMTPYStatement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptOutcomeAnalysis() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptOutcomeAnalysis", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptOutcomesByReason() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptOutcomesByReason", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptPriceList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptPriceList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptReceipt() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptReceipt", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptReceiptCancel() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptReceiptCancel", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptReceipts() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptReceipts", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptStatementItems() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptStatementItems", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptSumCustomers() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptSumCustomers", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptSumSuppliers() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptSumSuppliers", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptTaxCertif() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptTaxCertif", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptTaxStatement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptTaxStatement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptTempStatement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptTempStatement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptVoucher() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptVoucher", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property rptWithdraws() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rptWithdraws", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
    End Module
End Namespace
