' Exposes a fixed set of embedded binary resources as shared read-only Byte() properties on
' clsReports, so callers can reach them by a public name without going through the resource module
' themselves. The getters all follow one pattern: each returns the resource member it names, with
' no logic in between. Nothing is stored in the class, nothing is computed and no call order is
' needed. The import lets the resource members be named without qualification inside the getters.
#Region "Imports"
Imports ReportRes.My.Resources
#End Region

''' <summary>
''' The class holds no instance state and every member is Shared, so callers write clsReports.Name
''' without creating an object.
''' </summary>
Public Class clsReports


  ''' <summary>
  ''' Each getter names its resource without qualification, so a renamed or removed resource becomes
  ''' a compile error in this class rather than a failure at run time.
  ''' </summary>
  Public Shared ReadOnly Property SumSuppliers As Byte()
    Get
      Return rptSumSuppliers
    End Get
  End Property

  Public Shared ReadOnly Property SumCustomers As Byte()
    Get
      Return rptSumCustomers
    End Get
  End Property

  Public Shared ReadOnly Property CashBookOutcomes As Byte()
    Get
      Return rptCashBookOutcomes
    End Get
  End Property

  Public Shared ReadOnly Property CashBookIncomes As Byte()
    Get
      Return rptCashBookIncomes
    End Get
  End Property

  Public Shared ReadOnly Property APD As Byte()
    Get
      Return rptAPD
    End Get
  End Property

  Public Shared ReadOnly Property Assessment As Byte()
    Get
      Return rptAssessment
    End Get
  End Property

  Public Shared ReadOnly Property Budget As Byte()
    Get
      Return rptBudget
    End Get
  End Property

  Public Shared ReadOnly Property FirstBudget As Byte()
    Get
      Return rptFirstBudget
    End Get
  End Property

  Public Shared ReadOnly Property ImageIncomes As Byte()
    Get
      Return rptImageIncomes
    End Get
  End Property

  Public Shared ReadOnly Property ImageOutcomes As Byte()
    Get
      Return rptImageOutcomes
    End Get
  End Property

  Public Shared ReadOnly Property IncomeAnalysis As Byte()
    Get
      Return rptIncomeAnalysis
    End Get
  End Property

  Public Shared ReadOnly Property OutcomeAnalysis As Byte()
    Get
      Return rptOutcomeAnalysis
    End Get
  End Property

  Public Shared ReadOnly Property Voucher As Byte()
    Get
      Return rptVoucher
    End Get
  End Property

  Public Shared ReadOnly Property InOutGroupings As Byte()
    Get
      Return rptInOutGroupings
    End Get
  End Property

  Public Shared ReadOnly Property Bills As Byte()
    Get
      Return rptBills
    End Get
  End Property

  ''' <summary>
  ''' Here the public name and the resource name differ more than elsewhere: Members reads
  ''' rptHMembers, so a rename on either side must keep this pairing.
  ''' </summary>
  Public Shared ReadOnly Property Members As Byte()
    Get
      Return rptHMembers
    End Get
  End Property

  Public Shared ReadOnly Property Receipt As Byte()
    Get
      Return rptReceipt
    End Get
  End Property

  Public Shared ReadOnly Property Receipts As Byte()
    Get
      Return rptReceipts
    End Get
  End Property

  Public Shared ReadOnly Property Labels As Byte()
    Get
      Return rptLabels
    End Get
  End Property

  ''' <summary>
  ''' Several public names add a suffix or shorten differently from their resource:
  ''' ContributionsReport reads rptContributions, LogReport reads rptLOG, and ReceiptCancellation
  ''' reads rptReceiptCancel.
  ''' </summary>
  Public Shared ReadOnly Property ContributionsReport As Byte()
    Get
      Return rptContributions
    End Get
  End Property

  Public Shared ReadOnly Property LogReport As Byte()
    Get
      Return rptLOG
    End Get
  End Property

  Public Shared ReadOnly Property BudgetModifsReport As Byte()
    Get
      Return rptBudgetModifs
    End Get
  End Property

  Public Shared ReadOnly Property PriceList As Byte()
    Get
      Return rptPriceList
    End Get
  End Property

  Public Shared ReadOnly Property BillHistory As Byte()
    Get
      Return rptBillHistory
    End Get
  End Property

  Public Shared ReadOnly Property InvoiceCancellation As Byte()
    Get
      Return rptInvoiceCancellation
    End Get
  End Property

  Public Shared ReadOnly Property ReceiptCancellation As Byte()
    Get
      Return rptReceiptCancel
    End Get
  End Property

  Public Shared ReadOnly Property DepositsReport As Byte()
    Get
      Return rptDeposits
    End Get
  End Property

  Public Shared ReadOnly Property Withdrawals As Byte()
    Get
      Return rptWithdraws
    End Get
  End Property

  ''' <summary>
  ''' The resource names here are abbreviated, so TaxCertificate reads rptTaxCertif. Search by the
  ''' resource name, not the property name, when tracing where a resource is used.
  ''' </summary>
  Public Shared ReadOnly Property TaxCertificate As Byte()
    Get
      Return rptTaxCertif
    End Get
  End Property

  Public Shared ReadOnly Property TaxStatement As Byte()
    Get
      Return rptTaxStatement
    End Get
  End Property

  Public Shared ReadOnly Property StatementItems As Byte()
    Get
      Return rptStatementItems
    End Get
  End Property

  ''' <summary>
  ''' This property keeps the rpt prefix in its public name but reads rptTempStatement. Because the
  ''' two names differ, the name inside the getter resolves to the resource and not back to this
  ''' property.
  ''' </summary>
  Public Shared ReadOnly Property rptTaxTempStatement As Byte()
    Get
      Return rptTempStatement
    End Get
  End Property

  Public Shared ReadOnly Property MemberRecord As Byte()
    Get
      Return rptMemberRecord
    End Get
  End Property

  Public Shared ReadOnly Property Movements As Byte()
    Get
      Return rptMovements
    End Get
  End Property

  ''' <summary>
  ''' From here on the properties are declared with empty parentheses. In Visual Basic that is the
  ''' same as leaving them out, so callers use them the same way.
  ''' </summary>
  Public Shared ReadOnly Property InOutStatistics() As Byte()
    Get
      Return rptInOutStatistics
    End Get
  End Property

  Public Shared ReadOnly Property AllMembersRecords() As Byte()
    Get
      Return rptAllMembersRecords
    End Get
  End Property

  Public Shared ReadOnly Property ChargesReport() As Byte()
    Get
      Return rptCharges
    End Get
  End Property

  Public Shared ReadOnly Property IncomesByReasonReport() As Byte()
    Get
      Return rptIncomesByReason
    End Get
  End Property

  Public Shared ReadOnly Property OutcomesByReasonReport() As Byte()
    Get
      Return rptOutcomesByReason
    End Get
  End Property

  Public Shared ReadOnly Property AssetsReport() As Byte()
    Get
      Return rptAssets
    End Get
  End Property

  Public Shared ReadOnly Property AssetHistoryReport() As Byte()
    Get
      Return rptAssetHistory
    End Get
  End Property

  Public Shared ReadOnly Property BooksReport() As Byte()
    Get
      Return rptBooks
    End Get
  End Property

  ''' <summary>
  ''' Borrowsreport has a lowercase r. Visual Basic names are case-insensitive, so callers may write
  ''' it with either case.
  ''' </summary>
  Public Shared ReadOnly Property Borrowsreport() As Byte()
    Get
      Return rptBorrowsReport
    End Get
  End Property

  Public Shared ReadOnly Property LaborOutcomes() As Byte()
    Get
      Return rptLaborOutcomes
    End Get
  End Property

  Public Shared ReadOnly Property LaborOutcomesSimple() As Byte()
    Get
      Return rptLaborOutcomesSimple
    End Get
  End Property

  Public Shared ReadOnly Property IKAStatement() As Byte()
    Get
      Return rptIKAStatement
    End Get
  End Property

  Public Shared ReadOnly Property MTPYStatement() As Byte()
    Get
      Return rptMTPYStatement
    End Get
  End Property

  Public Shared ReadOnly Property IKACertificate() As Byte()
    Get
      Return rptIKACertificate
    End Get
  End Property

  Public Shared ReadOnly Property MTPYCertificate() As Byte()
    Get
      Return rptMTPYCertificate
    End Get
  End Property

  ''' <summary>
  ''' New resources are exposed by adding another property in this pattern. The public name must
  ''' differ from the resource name, or the name inside the getter would refer to the property
  ''' itself and call it again without end.
  ''' </summary>
  Public Shared ReadOnly Property BudgetDraft() As Byte()
    Get
      Return rptBudgetDraft
    End Get
  End Property
End Class
