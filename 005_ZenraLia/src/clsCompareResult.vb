''' <summary>
''' Validates a document date against the start of the budget year, the current moment, and the
''' dates of neighbouring records, and collects Greek error text for the user. The constructor
''' stores the dates and normalizes them under US culture. CompareDates then applies rules that
''' depend on whether a record is being created or edited, appending one line to Message for each
''' failed rule and clearing Result. Both methods switch to US culture and back to Greek, so date
''' text is parsed the same way in each. CompareDates returns the instance itself, so a caller can
''' construct, compare and read the outcome in one expression.
''' </summary>
Public Class clsCompareResult
    ''' <summary>
    ''' Accumulates one line per failed rule, each ending in vbCrLf; it stays empty when every check
    ''' passes.
    ''' </summary>
    Private cMessage As String
    ''' <summary>
    ''' Starts True and is only ever set to False, so one failed rule decides the outcome.
    ''' </summary>
    Private cResult As Boolean
    Private cValue As Date
    ''' <summary>
    ''' Held as Object so that Nothing can mark a missing neighbouring record; otherwise it holds a
    ''' Date.
    ''' </summary>
    Private cPrevDate As Object
    Private cNextDate As Object
    Private cPurpose As myMod.Purposes
    Private cFormState As myMod.FormStates
    Private cGridRow As DataRow

    ''' <summary>
    ''' Sentence endings naming the latest existing record of each kind, used for new records. All
    ''' three arrays are indexed by the Purpose value, so that enum's values must lie between 0 and
    ''' 4.
    ''' </summary>
    Private MessagesA As String() = New String(4) {"της τελευταίας απόδειξης δαπανών.", _
                                                   "του τελευταίου εντάλματος πληρωμής.", _
                                                   "του τελευταίου εντάλματος είσπραξης.", _
                                                   "της τελευταίας απόδειξης είσπραξης", _
                                                   "του τελευταίου παγίου"}
    ''' <summary>
    ''' Endings naming the following record of each kind, used when an edited date passes the next
    ''' record's date.
    ''' </summary>
    Private MessagesB As String() = New String(4) {"της επόμενης κατά σειρά απόδειξης δαπανών.", _
                                                    "του επόμενου κατά σειρά εντάλματος πληρωμής.", _
                                                    "του επόμενου κατά σειρά εντάλματος είσπραξης.", _
                                                    "της επόμενης κατά σειρά απόδειξης είσπραξης.", _
                                                    "του επόμενου κατά σειρά παγίου."}
    ''' <summary>
    ''' Endings naming the preceding record of each kind, used when an edited date falls before the
    ''' previous record's date.
    ''' </summary>
    Private MessagesC As String() = New String(4) {"της προηγούμενης κατά σειρά απόδειξης δαπανών.", _
                                                    "του προηγούμενου κατά σειρά εντάλματος πληρωμής.", _
                                                    "του προηγούμενου κατά σειρά εντάλματος είσπραξης.", _
                                                    "της προηγούμενης κατά σειρά απόδειξης είσπραξης.", _
                                                    "του προηγούμενου κατά σειρά παγίου."}

    Public Sub New(ByVal Value As Date, ByVal PrevDate As Object, ByVal NextDate As Object, ByVal FormState As myMod.FormStates, ByVal Purpose As myMod.Purposes, Optional ByVal GridRow As DataRow = Nothing)
        ' The string-to-date conversions below rely on US culture, which is switched back to Greek
        ' at the end of the constructor.
        myMod.USCulture()
        cMessage = ""
        cResult = True
        cValue = Value
        cPrevDate = PrevDate
        cNextDate = NextDate
        ' MAX/MIN over no rows comes back as DBNull: no neighbouring date.
        If IsDBNull(cPrevDate) Then cPrevDate = Nothing
        If IsDBNull(cNextDate) Then cNextDate = Nothing
        cFormState = FormState
        cPurpose = Purpose
        cGridRow = GridRow

        ' The formatted string is converted back into the Date field under US culture. All three
        ' dates go through the same database format, so the comparisons see them in one form.
        cValue = cValue.ToString(myMod.DBDateFormat)
        If Not cPrevDate Is Nothing Then cPrevDate = CDate(CDate(cPrevDate).ToString(myMod.DBDateFormat))
        If Not cNextDate Is Nothing Then cNextDate = CDate(CDate(cNextDate).ToString(myMod.DBDateFormat))

        myMod.GreekCulture()
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return cMessage
        End Get
    End Property

    Public ReadOnly Property Result() As Boolean
        Get
            Return cResult
        End Get
    End Property

    Public Function CompareDates() As clsCompareResult
        myMod.USCulture()

        ' For a new record only the previous date matters. The ElseIf chain reports just the first
        ' rule that fails: before the budget year's start, before the latest record, or after the
        ' present moment.
        If cFormState = myMod.FormStates.CreateNew Then
            If cPrevDate Is Nothing Then
                ' Under US culture this text reads as month/day/year, which gives January 1 of the
                ' budget year.
                If cValue < CDate("1/1/" & myMod.Organization.Budget.BudgetYear) Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι προγενέστερη από την 1/1 της τρέχουσας οικονομικής χρήσης." & vbCrLf
                ElseIf Date.Now < cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την σημερινή." & vbCrLf
                End If
            Else
                If cValue < CDate("1/1/" & myMod.Organization.Budget.BudgetYear) Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι προγενέστερη από την 1/1 της τρέχουσας οικονομικής χρήσης." & vbCrLf
                ElseIf cValue < CDate(cPrevDate) Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι προγενέστερη από την ημερομηνία " & MessagesA(cPurpose) & vbCrLf
                ElseIf Date.Now < cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την σημερινή." & vbCrLf
                End If
            End If
        Else
            ' This check stands apart from the neighbour checks below, so a paid APD row can
            ' collect this message and one of theirs as well.
            If cPurpose = myMod.Purposes.APD And Not cGridRow Is Nothing Then
                If cGridRow("isPaid") = True Then
                    ' Both sides are normalized the same way before comparing. A date later than
                    ' the payment order's issue date fails.
                    If CDate(CDate(cGridRow("DateOutcome")).ToString(myMod.DBDateFormat)) < cValue Then
                        cResult = False
                        cMessage &= "Η ημερομηνία είναι μεταγενέσετερη από την ημερομηνία έκδοσης του εντάλματος πληρωμής (" & CDate(cGridRow("DateOutcome")).ToString(myMod.FormatDateSimple) & ")." & vbCrLf
                    End If
                End If
            End If
            ' With no previous record, the date may not precede the budget year's start or follow
            ' the present moment. When a next record exists, the date may not pass that record's
            ' date either.
            If cPrevDate Is Nothing Then
                If cValue < CDate("1/1/" & myMod.Organization.Budget.BudgetYear) Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι προγενέστερη από την 1/1 της τρέχουσας οικονομικής χρήσης." & vbCrLf
                ElseIf Date.Now < cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την σημερινή." & vbCrLf
                ElseIf Not cNextDate Is Nothing AndAlso CDate(cNextDate) < cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την ημερομηνία " & MessagesB(cPurpose) & vbCrLf
                End If
            ElseIf Not cPrevDate Is Nothing And cNextDate Is Nothing Then
                If Date.Now < cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την σημερινή." & vbCrLf
                ElseIf CDate(cPrevDate) > cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι προγενέστερη από την ημερομηνία " & MessagesC(cPurpose) & vbCrLf
                End If
            ElseIf Not cPrevDate Is Nothing And Not cNextDate Is Nothing Then
                If Date.Now < cValue Then
                    cResult = False
                    cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την σημερινή." & vbCrLf
                Else
                    If CDate(cNextDate) < cValue Then
                        cResult = False
                        cMessage &= "Η ημερομηνία είναι μεταγενέστερη από την ημερομηνία " & MessagesB(cPurpose) & vbCrLf
                    End If
                    If CDate(cPrevDate) > cValue Then
                        cResult = False
                        cMessage &= "Η ημερομηνία είναι προγενέστερη από την ημερομηνία " & MessagesC(cPurpose) & vbCrLf
                    End If
                End If
            End If
        End If

        ' Switches back to Greek culture before control returns to the caller, as the constructor
        ' does.
        myMod.GreekCulture()

        ' Returning Me lets a caller chain CompareDates onto the constructor and read Result and
        ' Message straight away.
        Return Me
    End Function
End Class
