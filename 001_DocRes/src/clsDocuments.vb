''' <summary>
''' Builds two fixed catalogues of clsDocument entries for each instance and exposes many shared
''' accessors that return embedded resources from My.Resources. On the instance side, the
''' constructor fills mDocuments and then mDBTemplates, and the Documents and DBTemplates properties
''' hand back those same lists; no other member reads or changes them. The shared side needs no
''' instance: most methods return one strongly typed resource whose name matches the method, while
''' GetItem, GetDBSchema and GetZipStream look up a resource by a name supplied at run time. No
''' shared method touches the two lists, so the instance half and the shared half hold no common
''' state.
''' </summary>
Public Class clsDocuments

    ''' <summary>
    ''' Filled with twelve entries in the constructor. Nothing sorts it, so the order of the Add
    ''' calls is the order callers see through Documents.
    ''' </summary>
    Private mDocuments As List(Of clsDocument)
    ''' <summary>
    ''' Filled with twenty-one entries after mDocuments. It is assigned only in the constructor and
    ''' is exposed afterwards by reference, never replaced.
    ''' </summary>
    Private mDBTemplates As List(Of clsDocument)

    ''' <summary>
    ''' Both lists are created before any Add call, so neither property can return Nothing once an
    ''' instance exists. Each instance builds its own fresh pair of lists, so a caller's edits to
    ''' one instance's lists do not appear in another instance.
    ''' </summary>
    Public Sub New()
        mDocuments = New List(Of clsDocument)
        mDBTemplates = New List(Of clsDocument)
        ' Every document entry passes a Greek display title, then an ASCII key, then two empty
        ' strings. The empty third and fourth arguments set these apart from the template entries
        ' below. To add a document, append a line in the same four-argument shape at the position
        ' where it should appear in Documents.
        mDocuments.Add(New clsDocument("Βεβαίωση παρακράτησης φόρου", "BebParForou", "", ""))
        mDocuments.Add(New clsDocument("Γνωστοποίηση σύνθεσης διοικητικού συμβουλίου", "GnostSynthDikSymb", "", ""))
        mDocuments.Add(New clsDocument("Διαβιβαστικό απολογισμού", "DiavivApol", "", ""))
        mDocuments.Add(New clsDocument("Διαβιβαστικό προϋπολογισμού", "DiavivProypol", "", ""))
        mDocuments.Add(New clsDocument("Εισηγητική έκθεση απολογισμού", "EisEkthProedApol", "", ""))
        mDocuments.Add(New clsDocument("Εισηγητική έκθεση προϋπολογισμού", "EisEkthProypol", "", ""))
        mDocuments.Add(New clsDocument("Εισηγητική ταμία", "EthTamiaSyl", "", ""))
        mDocuments.Add(New clsDocument("Πρακτικό λήψης αποφάσεων", "PraktLipsApof", "", ""))
        mDocuments.Add(New clsDocument("Πρακτικό ανάληψης χρημάτων", "PraktAnalXrim", "", ""))
        mDocuments.Add(New clsDocument("Τροποποίηση προϋπολογισμού", "TropProypSyl", "", ""))
        mDocuments.Add(New clsDocument("Πρακτικό ελεγκτικής επιτροπής", "PraktElEpitropis", "", ""))
        ' All twelve document keys, this one included, are distinct. Keep new keys distinct as
        ' well wherever entries are told apart by key.
        mDocuments.Add(New clsDocument("Εισηγητική έκθεση Προέδρου επί του Προϋπολογισμού", "EisEkPresProyp", "", ""))

        ' This first template is the only one whose fourth argument is empty; every later template
        ' carries a page address there. Because it is added first, it also leads the DBTemplates
        ' list.
        mDBTemplates.Add(New clsDocument("Κενό αρχείο δεδομένων", "dbdefault", "Κενή βάση για ελεύθερη διαμόρφωση", ""))
        ' From here on, each template passes a Greek title, a lowercase ASCII key, a short Greek
        ' description, and an address whose file name is the key followed by .html. For example,
        ' the key aerokerk pairs with aerokerk.html. Keep that pairing when adding a template so
        ' the key and the page stay in step.
        mDBTemplates.Add(New clsDocument("Αερολέσχη", "aerokerk", "Λέσχη Πτήσεων Δοκιμής", "http://www.vendor.example/bdgdocs/aerokerk.html"))
        mDBTemplates.Add(New clsDocument("Αθλητικός οργανισμός", "latsion", "Με βάση τον Αθλητικό Σωματείο Δοκιμής", "http://www.vendor.example/bdgdocs/latsion.html"))
        mDBTemplates.Add(New clsDocument("Δικηγορικός σύλλογος", "dssyrou", "Ένωση Νομικών Δοκιμής", "http://www.vendor.example/bdgdocs/dssyrou.html"))
        mDBTemplates.Add(New clsDocument("Ένωση Αστυνομικών Υπαλλήλων", "easty", "Σωματείο Προσωπικού Ασφαλείας Δοκιμής", "http://www.vendor.example/bdgdocs/easty.html"))
        ' This description text is shared by several templates: this one and the entries keyed
        ' churches, sxepbasic, sdikypal and ekpaideftikoi. The description therefore cannot tell
        ' templates apart, but the key can, since all twenty-one keys differ.
        mDBTemplates.Add(New clsDocument("Εμπορικός σύλλογος", "empsyllog", "Βασικό υπόδειγμα", "http://www.vendor.example/bdgdocs/empsyllog.html"))
        mDBTemplates.Add(New clsDocument("Εργατικό κέντρο", "ekpatras", "Κωδικοποίηση γενικού λογιστικού σχεδίου", "http://www.vendor.example/bdgdocs/ekpatras.html"))
        mDBTemplates.Add(New clsDocument("Ιδρυμα Υποτροφιών", "klirypotr", "Κοινωφελές Ταμείο Δοκιμής", "http://www.vendor.example/bdgdocs/klirypotr.html"))
        ' This title and the next one differ only by a trailing number, as do the two titles keyed
        ' nosyrou and naok further down. Their keys differ completely, so the key, not the title
        ' text, separates them.
        mDBTemplates.Add(New clsDocument("Κληροδότημα 1", "vardakeios", "Τεχνική Ακαδημία Δοκιμής", "http://www.vendor.example/bdgdocs/vardakeios.html"))
        mDBTemplates.Add(New clsDocument("Κληροδότημα 2", "bequest2", "Δωρεά ΓΕΩΡΓΙΟΥ Κ ΔΟΚΙΜΑΚΗ", "http://www.vendor.example/bdgdocs/bequest2.html"))
        mDBTemplates.Add(New clsDocument("Κυνηγετικός Σύλλογος", "hunters", "Με βάση τον Όμιλο Θηρευτών Δοκιμής", "http://www.vendor.example/bdgdocs/hunters.html"))
        mDBTemplates.Add(New clsDocument("Λ.Ε.Α.Δ.", "leadsyr", "Λέσχη Δοκιμής", "http://www.vendor.example/bdgdocs/leadsyr.html"))
        mDBTemplates.Add(New clsDocument("Μουσικοχορευτικός Σύλλογος", "dancepol", "Χορευτικό Σωματείο Δοκιμής", "http://www.vendor.example/bdgdocs/dancepol.html"))
        mDBTemplates.Add(New clsDocument("Ναυτικός όμιλος 1", "nosyrou", "Με βάση το Ιστιοπλοϊκό Σωματείο Δοκιμής", "http://www.vendor.example/bdgdocs/nosyrou.html"))
        mDBTemplates.Add(New clsDocument("Ναυτικός όμιλος 2", "naok", "Με βάση το Σωματείο Θαλάσσιων Σπορ Παράδειγμα", "http://www.vendor.example/bdgdocs/naok.html"))
        mDBTemplates.Add(New clsDocument("Οικονομική διαχείριση Ιερών Ναών", "churches", "Βασικό υπόδειγμα", "http://www.vendor.example/bdgdocs/churches.html"))
        mDBTemplates.Add(New clsDocument("Όμιλος αντισφαίρισης", "tenissyr", "Λέσχη Τένις Δοκιμής", "http://www.vendor.example/bdgdocs/tenissyr.html"))
        mDBTemplates.Add(New clsDocument("Σχολική επιτροπή", "sxepbasic", "Βασικό υπόδειγμα", "http://www.vendor.example/bdgdocs/sxepbasic.html"))
        mDBTemplates.Add(New clsDocument("Σύλλογος Δικαστικών Υπαλλήλων", "sdikypal", "Βασικό υπόδειγμα", "http://www.vendor.example/bdgdocs/sdikypal.html"))
        mDBTemplates.Add(New clsDocument("Σύλλογος Εκπαιδευτικών", "ekpaideftikoi", "Βασικό υπόδειγμα", "http://www.vendor.example/bdgdocs/ekpaideftikoi.html"))
        ' Templates are added after all documents, and no entry is added anywhere else in the
        ' class. The counts therefore stay at twelve documents and twenty-one templates unless a
        ' caller changes the lists through the properties.
        mDBTemplates.Add(New clsDocument("Σύνδεσμος Εργοληπτών Ηλεκτρολόγων", "sehkyk", "Με βάση την Ένωση Δοκιμής", "http://www.vendor.example/bdgdocs/sehkyk.html"))


    End Sub

    ''' <summary>
    ''' Returns the field itself, not a copy. A caller that adds, removes or reorders items changes
    ''' the catalogue for every other user of this same instance.
    ''' </summary>
    Public ReadOnly Property Documents() As List(Of clsDocument)
        Get
            Return mDocuments
        End Get
    End Property

    ''' <summary>
    ''' Follows the same sharing rule as Documents. The returned list is the instance's own
    ''' mDBTemplates, so clearing it through this property empties it for every later read.
    ''' </summary>
    Public ReadOnly Property DBTemplates() As List(Of clsDocument)
        Get
            Return mDBTemplates
        End Get
    End Property

    ''' <summary>
    ''' These four accessors return string resources through their generated My.Resources
    ''' properties, so removing or renaming a resource breaks the build rather than failing at run
    ''' time. The resource names differ from the method names only by letter case, which Visual
    ''' Basic ignores.
    ''' </summary>
    Public Shared Function CheckUpdates() As String
        Return My.Resources.checkupdates
    End Function
    Public Shared Function FailConnect() As String
        Return My.Resources.failconnect
    End Function
    Public Shared Function ServiceClosed() As String
        Return My.Resources.serviceclosed
    End Function
    Public Shared Function NoUpdates() As String
        Return My.Resources.noupdates
    End Function
    ''' <summary>
    ''' Looks up a resource by a name given at run time, unlike the fixed accessors.
    ''' ResourceManager.GetObject returns Nothing when no resource has that name, so callers must
    ''' test for Nothing rather than expect an exception. The name must match exactly, letter case
    ''' included, because ResourceManager compares names case-sensitively unless IgnoreCase is set.
    ''' For example, GetItem("usp_GetBook") reaches the resource that usp_GetBook returns.
    ''' </summary>
    Public Shared Function GetItem(ByVal ResourceName As String) As Object
        Return My.Resources.ResourceManager.GetObject(ResourceName)
    End Function

    ''' <summary>
    ''' Performs the same lookup as GetItem and returns the same object for the same name. Nothing
    ''' here checks what kind of content the resource holds.
    ''' </summary>
    Public Shared Function GetDBSchema(ByVal ResourceName As String) As Object
        Return My.Resources.ResourceManager.GetObject(ResourceName)
    End Function

    ''' <summary>
    ''' Performs the same lookup, but converts the Object to Byte() on return. A missing name gives
    ''' Nothing, and a resource of another type, such as a string, raises InvalidCastException at
    ''' that conversion.
    ''' </summary>
    Public Shared Function GetZipStream(ByVal ResourceName As String) As Byte()
        Return My.Resources.ResourceManager.GetObject(ResourceName)
    End Function

    ''' <summary>
    ''' Returns the resource named assoc. The method name and the resource name differ, so search
    ''' for assoc when tracing where this data comes from.
    ''' </summary>
    Public Shared Function GetAbstractDatabase() As Byte()
        Return My.Resources.assoc
    End Function

    ''' <summary>
    ''' From here through usp_GetOutcomeLaborLookups, each method returns the string resource of
    ''' exactly the same name: one resource per method, with no parameters and no caching in this
    ''' class. Each call goes through the generated My.Resources property, which asks the resource
    ''' manager again every time.
    ''' </summary>
    Public Shared Function usp_CreateOutcomeFromBill() As String
        Return My.Resources.usp_CreateOutcomeFromBill
    End Function

    Public Shared Function usp_InitializeForAPD() As String
        Return My.Resources.usp_InitializeForAPD
    End Function

    Public Shared Function usp_SaveTranslation() As String
        Return My.Resources.usp_SaveTranslation
    End Function

    Public Shared Function usp_SaveMemberDocument() As String
        Return My.Resources.usp_SaveMemberDocument
    End Function

    ''' <summary>
    ''' The IKA and MTPY accessors are mostly declared as parallel pairs through
    ''' usp_GetPendingMTPYDeductions. Each method still names its own resource, so nothing is shared
    ''' or derived between the two sides of a pair, and adding a resource on one side adds nothing
    ''' on the other.
    ''' </summary>
    Public Shared Function usp_GetIKACertificate() As String
        Return My.Resources.usp_GetIKACertificate
    End Function

    Public Shared Function usp_GetMTPYCertificate() As String
        Return My.Resources.usp_GetMTPYCertificate
    End Function

    Public Shared Function usp_CreateIKACertificate() As String
        Return My.Resources.usp_CreateIKACertificate
    End Function

    Public Shared Function usp_CreateMTPYCertificate() As String
        Return My.Resources.usp_CreateMTPYCertificate
    End Function

    Public Shared Function usp_GetIKACertificates() As String
        Return My.Resources.usp_GetIKACertificates
    End Function

    Public Shared Function usp_GetMTPYCertificates() As String
        Return My.Resources.usp_GetMTPYCertificates
    End Function

    Public Shared Function usp_GetIKAStatement() As String
        Return My.Resources.usp_GetIKAStatement
    End Function

    Public Shared Function usp_GetMTPYStatement() As String
        Return My.Resources.usp_GetMTPYStatement
    End Function

    Public Shared Function usp_CreateIKAStatement() As String
        Return My.Resources.usp_CreateIKAStatement
    End Function

    Public Shared Function usp_CreateMTPYStatement() As String
        Return My.Resources.usp_CreateMTPYStatement
    End Function

    Public Shared Function usp_GetIKAStatements() As String
        Return My.Resources.usp_GetIKAStatements
    End Function

    Public Shared Function usp_GetMTPYStatements() As String
        Return My.Resources.usp_GetMTPYStatements
    End Function

    Public Shared Function usp_GetDeductions() As String
        Return My.Resources.usp_GetDeductions
    End Function

    Public Shared Function usp_GetLaborOutcomes() As String
        Return My.Resources.usp_GetLaborOutcomes
    End Function

    Public Shared Function usp_GetPaidIKADeductions() As String
        Return My.Resources.usp_GetPaidIKADeductions
    End Function

    Public Shared Function usp_GetPaidMTPYDeductions() As String
        Return My.Resources.usp_GetPaidMTPYDeductions
    End Function

    Public Shared Function usp_GetPendingIKADeductions() As String
        Return My.Resources.usp_GetPendingIKADeductions
    End Function

    Public Shared Function usp_GetPendingMTPYDeductions() As String
        Return My.Resources.usp_GetPendingMTPYDeductions
    End Function

    Public Shared Function usp_GetBudgetDrawing() As String
        Return My.Resources.usp_GetBudgetDrawing
    End Function

    Public Shared Function usp_LaborToOutcome() As String
        Return My.Resources.usp_LaborToOutcome
    End Function

    Public Shared Function usp_GetDataForUpload() As String
        Return My.Resources.usp_GetDataForUpload
    End Function

    Public Shared Function usp_CreateWFItem() As String
        Return My.Resources.usp_CreateWFItem
    End Function

    Public Shared Function usp_SaveWFLabor() As String
        Return My.Resources.usp_SaveWFLabor
    End Function

    Public Shared Function usp_GetWorkFlow() As String
        Return My.Resources.usp_GetWorkFlow
    End Function

    Public Shared Function usp_GetOutcomeLookupsNew() As String
        Return My.Resources.usp_GetOutcomeLookupsNew
    End Function

    Public Shared Function usp_GetBookBorrows() As String
        Return My.Resources.usp_GetBookBorrows
    End Function

    Public Shared Function usp_BorrowReturnBook() As String
        Return My.Resources.usp_BorrowReturnBook
    End Function

    Public Shared Function usp_GetBook() As String
        Return My.Resources.usp_GetBook
    End Function

    Public Shared Function usp_SaveBook() As String
        Return My.Resources.usp_SaveBook
    End Function

    Public Shared Function usp_GetBookLookups() As String
        Return My.Resources.usp_GetBookLookups
    End Function

    Public Shared Function usp_ImportAsset() As String
        Return My.Resources.usp_ImportAsset
    End Function

    Public Shared Function usp_CreateAssetTemp() As String
        Return My.Resources.usp_CreateAssetTemp
    End Function

    Public Shared Function usp_SaveAsset() As String
        Return My.Resources.usp_SaveAsset
    End Function

    Public Shared Function usp_GetAsseLookups() As String
        Return My.Resources.usp_GetAsseLookups
    End Function

    Public Shared Function usp_GetAssetsTemp() As String
        Return My.Resources.usp_GetAssetsTemp
    End Function

    Public Shared Function usp_GetIncomesByReason() As String
        Return My.Resources.usp_GetIncomesByReason
    End Function

    Public Shared Function usp_GetOutcomesByReason() As String
        Return My.Resources.usp_GetOutcomesByReason
    End Function

    Public Shared Function usp_GetCharges() As String
        Return My.Resources.usp_GetCharges
    End Function

    Public Shared Function usp_GetAllMemsRecords() As String
        Return My.Resources.usp_GetAllMemsRecords
    End Function

    Public Shared Function usp_MoveNodeUpDown() As String
        Return My.Resources.usp_MoveNodeUpDown
    End Function

    Public Shared Function usp_GetInOutStatistics() As String
        Return My.Resources.usp_GetInOutStatistics
    End Function

    Public Shared Function usp_CreateStatsItem() As String
        Return My.Resources.usp_CreateStatsItem
    End Function

    Public Shared Function usp_SaveStatsGroup() As String
        Return My.Resources.usp_SaveStatsGroup
    End Function

    Public Shared Function usp_GetBudget() As String
        Return My.Resources.usp_GetBudget
    End Function

    Public Shared Function usp_GetMovements() As String
        Return My.Resources.usp_GetMovements
    End Function

    Public Shared Function usp_SaveCharge() As String
        Return My.Resources.usp_SaveCharge
    End Function

    Public Shared Function usp_GetChargesCredits() As String
        Return My.Resources.usp_GetChargesCredits
    End Function

    ''' <summary>
    ''' The method and the resource are both spelled usp_UpateMember, and the generated property
    ''' follows the resource name. Renaming the resource therefore means renaming this reference
    ''' too, and the same holds for usp_UpateFriend.
    ''' </summary>
    Public Shared Function usp_UpateMember() As String
        Return My.Resources.usp_UpateMember
    End Function

    Public Shared Function usp_CreateMember() As String
        Return My.Resources.usp_CreateMember
    End Function

    Public Shared Function usp_CreateOutcomeInvoice() As String
        Return My.Resources.usp_CreateOutcomeInvoice
    End Function

    Public Shared Function usp_UpdateOutcomeInvoice() As String
        Return My.Resources.usp_UpdateOutcomeInvoice
    End Function

    Public Shared Function usp_GetVoucher() As String
        Return My.Resources.usp_GetVoucher
    End Function

    Public Shared Function usp_GetCashBook() As String
        Return My.Resources.usp_GetCashBook
    End Function

    Public Shared Function usp_SaveBill() As String
        Return My.Resources.usp_SaveBill
    End Function


    Public Shared Function usp_ImportMember() As String
        Return My.Resources.usp_ImportMember
    End Function

    Public Shared Function usp_ImportSupplier() As String
        Return My.Resources.usp_ImportSupplier
    End Function

    ''' <summary>
    ''' The receipt-template accessors mix spellings: usp_GetReceiptTemplates sits beside
    ''' usp_SaveReceipTemplate, usp_CreateReceipField, usp_GetReceipTemplate and
    ''' usp_CloneReceipTemplate. Each method mirrors its resource exactly, so a lookup through
    ''' GetItem must use the spelling shown in the method name.
    ''' </summary>
    Public Shared Function usp_GetReceiptTemplates() As String
        Return My.Resources.usp_GetReceiptTemplates
    End Function

    Public Shared Function usp_SaveReceipTemplate() As String
        Return My.Resources.usp_SaveReceipTemplate
    End Function

    Public Shared Function usp_CreateReceipField() As String
        Return My.Resources.usp_CreateReceipField
    End Function

    Public Shared Function usp_GetReceipTemplate() As String
        Return My.Resources.usp_GetReceipTemplate
    End Function

    Public Shared Function usp_CloneReceipTemplate() As String
        Return My.Resources.usp_CloneReceipTemplate
    End Function

    Public Shared Function usp_SaveReceipt() As String
        Return My.Resources.usp_SaveReceipt
    End Function

    Public Shared Function usp_GetReceiptLookups() As String
        Return My.Resources.usp_GetReceiptLookups
    End Function

    Public Shared Function usp_SaveReceiptIncome() As String
        Return My.Resources.usp_SaveReceiptIncome
    End Function

    Public Shared Function usp_CreateIncomeInvoice() As String
        Return My.Resources.usp_CreateIncomeInvoice
    End Function

    Public Shared Function usp_UpdateIncomeInvoice() As String
        Return My.Resources.usp_UpdateIncomeInvoice
    End Function

    Public Shared Function usp_GetReceipt() As String
        Return My.Resources.usp_GetReceipt
    End Function

    Public Shared Function usp_UpdateReceiptIncome() As String
        Return My.Resources.usp_UpdateReceiptIncome
    End Function

    Public Shared Function usp_GetReceiptForPrint() As String
        Return My.Resources.usp_GetReceiptForPrint
    End Function
    ''' <summary>
    ''' Budget accessors are spread over several places in this class rather than grouped together.
    ''' Declaration order has no effect on behaviour, so search by the full usp_ name.
    ''' </summary>
    Public Shared Function usp_GetBudgets() As String
        Return My.Resources.usp_GetBudgets
    End Function

    Public Shared Function usp_GetBudgetForReport() As String
        Return My.Resources.usp_GetBudgetForReport
    End Function

    Public Shared Function usp_GetBudgetImage() As String
        Return My.Resources.usp_GetBudgetImage
    End Function

    Public Shared Function usp_GetAssessment() As String
        Return My.Resources.usp_GetAssessment
    End Function

    Public Shared Function usp_GetBudgetCodes() As String
        Return My.Resources.usp_GetBudgetCodes
    End Function

    Public Shared Function usp_GetBudgetCodesFUT() As String
        Return My.Resources.usp_GetBudgetCodesFUT
    End Function

    Public Shared Function usp_GetUnbindedOutcomeTypes() As String
        Return My.Resources.usp_GetUnbindedOutcomeTypes
    End Function

    Public Shared Function usp_GetUnbindedIncomeTypes() As String
        Return My.Resources.usp_GetUnbindedIncomeTypes
    End Function

    ''' <summary>
    ''' Returns text only; no method in this class deletes, creates or changes anything, and this
    ''' one is no exception.
    ''' </summary>
    Public Shared Function usp_DeleteBudget() As String
        Return My.Resources.usp_DeleteBudget
    End Function

    Public Shared Function usp_CreateBudget() As String
        Return My.Resources.usp_CreateBudget
    End Function

    Public Shared Function usp_SavePriceInList() As String
        Return My.Resources.usp_SavePriceInList
    End Function

    Public Shared Function usp_UpateFriend() As String
        Return My.Resources.usp_UpateFriend
    End Function

    Public Shared Function usp_CreateFriend() As String
        Return My.Resources.usp_CreateFriend
    End Function

    Public Shared Function usp_ImportFriend() As String
        Return My.Resources.usp_ImportFriend
    End Function

    Public Shared Function usp_GetIncomeLookups() As String
        Return My.Resources.usp_GetIncomeLookups
    End Function

    Public Shared Function usp_GetContributions() As String
        Return My.Resources.usp_GetContributions
    End Function

    Public Shared Function usp_CreatePersonsField() As String
        Return My.Resources.usp_CreatePersonsField
    End Function

    Public Shared Function usp_SaveUser() As String
        Return My.Resources.usp_SaveUser
    End Function

    Public Shared Function usp_LogUserAction() As String
        Return My.Resources.usp_LogUserAction
    End Function

    Public Shared Function usp_GetPriceList() As String
        Return My.Resources.usp_GetPriceList
    End Function

    Public Shared Function usp_GetMemFriendsIncomeCodes() As String
        Return My.Resources.usp_GetMemFriendsIncomeCodes
    End Function

    ''' <summary>
    ''' Temp-named resources appear both here and near the end of the class, as IncomesTemp,
    ''' OutcomesTemp and AssetsTemp. Each usp_Get...Temp accessor and its plain ...Temp counterpart
    ''' point at two different resources.
    ''' </summary>
    Public Shared Function usp_GetIncomesTemp() As String
        Return My.Resources.usp_GetIncomesTemp
    End Function

    Public Shared Function usp_CreateIncomeTemp() As String
        Return My.Resources.usp_CreateIncomeTemp
    End Function

    Public Shared Function usp_GetOutcomesTemp() As String
        Return My.Resources.usp_GetOutcomesTemp
    End Function

    Public Shared Function usp_CreateOutcomeTemp() As String
        Return My.Resources.usp_CreateOutcomeTemp
    End Function

    Public Shared Function usp_GetLookUp() As String
        Return My.Resources.usp_GetLookUp
    End Function

    Public Shared Function usp_GetInOutGroups() As String
        Return My.Resources.usp_GetInOutGroups
    End Function

    Public Shared Function usp_GetBudgetModHistory() As String
        Return My.Resources.usp_GetBudgetModHistory
    End Function

    Public Shared Function usp_UpdateSupplier() As String
        Return My.Resources.usp_UpdateSupplier
    End Function

    Public Shared Function usp_GetOutcomeLookups() As String
        Return My.Resources.usp_GetOutcomeLookups
    End Function

    Public Shared Function usp_CreateLookupItem() As String
        Return My.Resources.usp_CreateLookupItem
    End Function

    Public Shared Function usp_GetIncomeLookupsNew() As String
        Return My.Resources.usp_GetIncomeLookupsNew
    End Function

    Public Shared Function usp_DeleteLookupItem() As String
        Return My.Resources.usp_DeleteLookupItem
    End Function

    Public Shared Function usp_GetOutcomeBudgetCodes() As String
        Return My.Resources.usp_GetOutcomeBudgetCodes
    End Function

    Public Shared Function usp_CancelInvoice() As String
        Return My.Resources.usp_CancelInvoice
    End Function

    Public Shared Function usp_GetInvoiceCancellation() As String
        Return My.Resources.usp_GetInvoiceCancellation
    End Function

    Public Shared Function usp_CancelReceipt() As String
        Return My.Resources.usp_CancelReceipt
    End Function

    Public Shared Function usp_GetDepositsLookups() As String
        Return My.Resources.usp_GetDepositsLookups
    End Function

    Public Shared Function usp_SaveDeposit() As String
        Return My.Resources.usp_SaveDeposit
    End Function

    Public Shared Function usp_SetLookUpTitle() As String
        Return My.Resources.usp_SetLookUpTitle
    End Function

    Public Shared Function usp_GetWithdrawsLookups() As String
        Return My.Resources.usp_GetWithdrawsLookups
    End Function

    Public Shared Function usp_SaveWithdrawal() As String
        Return My.Resources.usp_SaveWithdrawal
    End Function

    Public Shared Function usp_CreateSupplier() As String
        Return My.Resources.usp_CreateSupplier
    End Function
    Public Shared Function usp_CreateAPD() As String
        Return My.Resources.usp_CreateAPD
    End Function


    Public Shared Function usp_UpdateAPD() As String
        Return My.Resources.usp_UpdateAPD
    End Function

    Public Shared Function usp_CreateOutcomeAPDInvoice() As String
        Return My.Resources.usp_CreateOutcomeAPDInvoice
    End Function

    Public Shared Function usp_UpdateOutcomeAPDInvoice() As String
        Return My.Resources.usp_UpdateOutcomeAPDInvoice
    End Function

    Public Shared Function usp_GetBudgetInOut() As String
        Return My.Resources.usp_GetBudgetInOut
    End Function

    Public Shared Function usp_GetInOutGroupsForReport() As String
        Return My.Resources.usp_GetInOutGroupsForReport
    End Function

    Public Shared Function usp_GetSupCustSumaries() As String
        Return My.Resources.usp_GetSupCustSumaries
    End Function

    Public Shared Function usp_GetSuppliers() As String
        Return My.Resources.usp_GetSuppliers
    End Function

    Public Shared Function usp_GetSupplierSumary() As String
        Return My.Resources.usp_GetSupplierSumary
    End Function

    Public Shared Function usp_CheckReceiptForDeletion() As String
        Return My.Resources.usp_CheckReceiptForDeletion
    End Function

    Public Shared Function usp_GetReceiptCancellation() As String
        Return My.Resources.usp_GetReceiptCancellation
    End Function
    Public Shared Function usp_CreateBudgetHistory() As String
        Return My.Resources.usp_CreateBudgetHistory
    End Function

    Public Shared Function usp_GetHistBudgetForReport() As String
        Return My.Resources.usp_GetHistBudgetForReport
    End Function

    Public Shared Function usp_GetCodesNotUsed() As String
        Return My.Resources.usp_GetCodesNotUsed
    End Function

    Public Shared Function usp_ImportIncome() As String
        Return My.Resources.usp_ImportIncome
    End Function

    Public Shared Function usp_GetAPDForReport() As String
        Return My.Resources.usp_GetAPDForReport
    End Function

    Public Shared Function usp_GetOrganizationDetails() As String
        Return My.Resources.usp_GetOrganizationDetails
    End Function

    Public Shared Function usp_SetOrganizationDetails() As String
        Return My.Resources.usp_SetOrganizationDetails
    End Function

    ''' <summary>
    ''' The tax certificate and statement accessors, including the TaxTemp ones below, are plain
    ''' fixed lookups. usp_CalculateTempTaxning returns a string and performs no calculation in this
    ''' class.
    ''' </summary>
    Public Shared Function usp_GetTaxCertificates() As String
        Return My.Resources.usp_GetTaxCertificates
    End Function

    Public Shared Function usp_CreateTaxCertificate() As String
        Return My.Resources.usp_CreateTaxCertificate
    End Function

    Public Shared Function usp_GetTaxCertificate() As String
        Return My.Resources.usp_GetTaxCertificate
    End Function

    Public Shared Function usp_GetTaxStatements() As String
        Return My.Resources.usp_GetTaxStatements
    End Function

    Public Shared Function usp_CreateTaxStatement() As String
        Return My.Resources.usp_CreateTaxStatement
    End Function

    Public Shared Function usp_GetTaxStatement() As String
        Return My.Resources.usp_GetTaxStatement
    End Function

    Public Shared Function usp_CalculateTempTaxning() As String
        Return My.Resources.usp_CalculateTempTaxning
    End Function

    Public Shared Function usp_CreateTaxTempStatement() As String
        Return My.Resources.usp_CreateTaxTempStatement
    End Function

    Public Shared Function usp_GetTaxTempStatements() As String
        Return My.Resources.usp_GetTaxTempStatements
    End Function

    Public Shared Function usp_GetTaxTempStatement() As String
        Return My.Resources.usp_GetTaxTempStatement
    End Function

    Public Shared Function usp_UpdateTempTaxStatement() As String
        Return My.Resources.usp_UpdateTempTaxStatement
    End Function

    Public Shared Function usp_GetStatsConfig() As String
        Return My.Resources.usp_GetStatsConfig
    End Function

    Public Shared Function usp_ImportLaborOutcome() As String
        Return My.Resources.usp_ImportLaborOutcome
    End Function

    Public Shared Function usp_GetOutcomeLaborLookups() As String
        Return My.Resources.usp_GetOutcomeLaborLookups
    End Function

    ''' <summary>
    ''' From here to the end, the returned resources have names that do not start with usp_. Most
    ''' still match their method exactly, but several Table..., Config and Alter...Table methods map
    ''' to differently named resources, noted where they occur.
    ''' </summary>
    Public Shared Function function_Friend() As String
        Return My.Resources.function_Friend
    End Function

    Public Shared Function AltertblBills() As String
        Return My.Resources.AltertblBills
    End Function

    Public Shared Function Translations() As String
        Return My.Resources.Translations
    End Function

    Public Shared Function MembersDocuments() As String
        Return My.Resources.MembersDocuments
    End Function

    ''' <summary>
    ''' IKACertif through MTPYStatements repeat the IKA/MTPY pairing of the usp_ section. Each
    ''' method again resolves to its own independent resource.
    ''' </summary>
    Public Shared Function IKACertif() As String
        Return My.Resources.IKACertif
    End Function

    Public Shared Function IKACertifItems() As String
        Return My.Resources.IKACertifItems
    End Function

    Public Shared Function MTPYCertif() As String
        Return My.Resources.MTPYCertif
    End Function

    Public Shared Function MTPYCertifItems() As String
        Return My.Resources.MTPYCertifItems
    End Function

    Public Shared Function IKAStatementItems() As String
        Return My.Resources.IKAStatementItems
    End Function

    Public Shared Function IKAStatements() As String
        Return My.Resources.IKAStatements
    End Function

    Public Shared Function MTPYStatementItems() As String
        Return My.Resources.MTPYStatementItems
    End Function

    Public Shared Function MTPYStatements() As String
        Return My.Resources.MTPYStatements
    End Function

    Public Shared Function AddLaborOutcomes() As String
        Return My.Resources.AddLaborOutcomes
    End Function

    Public Shared Function AddMTPYOutcomesTemp() As String
        Return My.Resources.AddMTPYOutcomesTemp
    End Function

    Public Shared Function AddMTPYtblOutcomes() As String
        Return My.Resources.AddMTPYtblOutcomes
    End Function

    Public Shared Function LaborOutcomes() As String
        Return My.Resources.LaborOutcomes
    End Function

    Public Shared Function WorkFlowLabors() As String
        Return My.Resources.WorkFlowLabors
    End Function

    Public Shared Function WorkFlowItems() As String
        Return My.Resources.WorkFlowItems
    End Function

    Public Shared Function CreateAggregates() As String
        Return My.Resources.CreateAggregates
    End Function

    Public Shared Function BookAuthors() As String
        Return My.Resources.BookAuthors
    End Function

    Public Shared Function BookBorrows() As String
        Return My.Resources.BookBorrows
    End Function

    Public Shared Function BookTags() As String
        Return My.Resources.BookTags
    End Function

    Public Shared Function LookupBookTags() As String
        Return My.Resources.LookupBookTags
    End Function

    Public Shared Function LookupAuthors() As String
        Return My.Resources.LookupAuthors
    End Function

    ''' <summary>
    ''' Maps to the resource tblBooks, not TableBooks. TableAssetHistory and TableAssets below
    ''' follow the same Table-to-tbl renaming.
    ''' </summary>
    Public Shared Function TableBooks() As String
        Return My.Resources.tblBooks
    End Function

    Public Shared Function LookupAssetCategory() As String
        Return My.Resources.LookupAssetCategory
    End Function

    Public Shared Function LookupAssetSources() As String
        Return My.Resources.LookupAssetSources
    End Function

    Public Shared Function LookupAssetStates() As String
        Return My.Resources.LookupAssetStates
    End Function

    Public Shared Function AssetsTemp() As String
        Return My.Resources.AssetsTemp
    End Function

    Public Shared Function TableAssetHistory() As String
        Return My.Resources.tblAssetHistory
    End Function

    Public Shared Function TableAssets() As String
        Return My.Resources.tblAssets
    End Function

    Public Shared Function AddFLDsMemsFriends() As String
        Return My.Resources.AddFLDsMemsFriends
    End Function

    Public Shared Function AlterMemFriendPrices() As String
        Return My.Resources.AlterMemFriendPrices
    End Function

    ''' <summary>
    ''' TableInOutGroups, TableInOutGroupItems and TableCharges drop the Table prefix entirely.
    ''' Their resources are InOutGroups, InOutGroupItems and Charges.
    ''' </summary>
    Public Shared Function TableInOutGroups() As String
        Return My.Resources.InOutGroups
    End Function

    Public Shared Function TableInOutGroupItems() As String
        Return My.Resources.InOutGroupItems
    End Function

    Public Shared Function TableCharges() As String
        Return My.Resources.Charges
    End Function

    ''' <summary>
    ''' Unlike the Table... wrappers above, tblTaxTempStatements and the other tbl... methods keep
    ''' the tbl prefix in the method name itself, matching their resources one to one.
    ''' </summary>
    Public Shared Function tblTaxTempStatements() As String
        Return My.Resources.tblTaxTempStatements
    End Function

    Public Shared Function tblTaxTempStatementItems() As String
        Return My.Resources.tblTaxTempStatementItems
    End Function

    Public Shared Function AlterLookupSuppliers() As String
        Return My.Resources.AlterLookupSuppliers
    End Function

    Public Shared Function tblTaxCertif() As String
        Return My.Resources.tblTaxCertif
    End Function

    Public Shared Function tblTaxCertiftems() As String
        Return My.Resources.tblTaxCertiftems
    End Function

    ''' <summary>
    ''' Config returns the resource tblConfig, so search the resources under that name.
    ''' </summary>
    Public Shared Function Config() As String
        Return My.Resources.tblConfig
    End Function

    Public Shared Function tblBills() As String
        Return My.Resources.tblBills
    End Function

    Public Shared Function MemberFields() As String
        Return My.Resources.MemberFields
    End Function

    Public Shared Function AlterOutcomesTemp() As String
        Return My.Resources.AlterOutcomesTemp
    End Function

    Public Shared Function AlterOutcomes() As String
        Return My.Resources.AlterOutcomes
    End Function

    Public Shared Function AlterOutcomesStamps() As String
        Return My.Resources.AlterOutcomesStamps
    End Function

    ''' <summary>
    ''' AlterMembersTable reads AltertblMembers, and AlterIncomesTable reads AlterTblIncomes. When
    ''' searching the resources, use the resource spelling, whose capitalisation also differs
    ''' between these two.
    ''' </summary>
    Public Shared Function AlterMembersTable() As String
        Return My.Resources.AltertblMembers
    End Function

    Public Shared Function AlterIncomesTable() As String
        Return My.Resources.AlterTblIncomes
    End Function

    Public Shared Function ReceiptTemplates() As String
        Return My.Resources.ReceiptTemplates
    End Function

    Public Shared Function ReceiptFields() As String
        Return My.Resources.ReceiptFields
    End Function

    Public Shared Function ReceiptMemberFields() As String
        Return My.Resources.ReceiptMemberFields
    End Function

    Public Shared Function tblReceipts() As String
        Return My.Resources.tblReceipts
    End Function

    Public Shared Function PriceList() As String
        Return My.Resources.PriceList
    End Function

    Public Shared Function tblFriends() As String
        Return My.Resources.tblFriends
    End Function

    Public Shared Function FriendFields() As String
        Return My.Resources.FriendFields
    End Function

    Public Shared Function AltertblUsers() As String
        Return My.Resources.AltertblUsers
    End Function

    Public Shared Function tblLog() As String
        Return My.Resources.tblLog
    End Function

    Public Shared Function FriendPrices() As String
        Return My.Resources.FriendPrices
    End Function

    Public Shared Function MemberPrices() As String
        Return My.Resources.MemberPrices
    End Function

    Public Shared Function IncomesTemp() As String
        Return My.Resources.IncomesTemp
    End Function

    Public Shared Function OutcomesTemp() As String
        Return My.Resources.OutcomesTemp
    End Function

    Public Shared Function tblInvoiceCancellations() As String
        Return My.Resources.tblInvoiceCancellations
    End Function

    Public Shared Function tblReceiptCancellations() As String
        Return My.Resources.tblReceiptCancellations
    End Function

    Public Shared Function BudgetsHistory() As String
        Return My.Resources.BudgetsHistory
    End Function

    Public Shared Function BudgetsHistoryDet() As String
        Return My.Resources.BudgetsHistoryDet
    End Function

    Public Shared Function AlterPriceList() As String
        Return My.Resources.AlterPriceList
    End Function

    Public Shared Function AlterOrganization() As String
        Return My.Resources.AlterOrganization
    End Function

    Public Shared Function AltertblAPDs() As String
        Return My.Resources.AltertblAPDs
    End Function

    Public Shared Function tblTaxStatements() As String
        Return My.Resources.tblTaxStatements
    End Function

    Public Shared Function tblStatementItems() As String
        Return My.Resources.tblStatementItems
    End Function

    ''' <summary>
    ''' The last three accessors follow the plain rule again: method and resource names are
    ''' identical.
    ''' </summary>
    Public Shared Function BankAccounts() As String
        Return My.Resources.BankAccounts
    End Function

    Public Shared Function Deposits() As String
        Return My.Resources.Deposits
    End Function

    Public Shared Function WithDrawals() As String
        Return My.Resources.WithDrawals
    End Function

End Class
