''' <summary>
''' List view row for one budget modification, filled from a data row only for the ItemsList
''' purpose. The parameterless constructor resets each field to zero, an empty string, Unknown or
''' Nothing. ModifTypeName turns a modification type into the Greek label used as the item text;
''' Unknown and any value it does not list give an empty string. It reads only its argument, not the
''' item's own ModifType, so it can label any value. The sub-items are the forecast amount as
''' currency and the reason passed through myMod.LimitStringLength with a limit of 100.
''' </summary>
Public Class cBudgetModifItem
    Inherits ListViewItem

    Public IdModif As Integer
    Public IdDecision As Integer
    Public IdDrawingBudget As Integer
    Public BudgetCode As String
    Public BudgetCodeTitle As String
    Public IdBudget As Integer
    Public ModifType As myMod.ModifTypes
    Public AmountForecast As Decimal
    Public Reason As String
    Public BudgetCodeInstance As cBudgetCode
    Public IsOutcome As Boolean

    Public Function ModifTypeName(ByVal ModifTypeValue As myMod.ModifTypes) As String
        Select Case ModifTypeValue
            Case myMod.ModifTypes.Unknown
                Return ""
            Case myMod.ModifTypes.InsertBudgetCode
                Return "Πρόσθεση νέου κωδικού"
            Case myMod.ModifTypes.ChangeExistingCodeAmount
                Return "Νέα πρόβλεψη υφιστάμενου κωδικού"
            Case myMod.ModifTypes.ChangedUsedFunds
                Return "Αλλαγή χρήσης χρηματικού υπολοίπου"

            Case Else
                Return ""
        End Select
    End Function

    Public Sub New()
        MyBase.New()

        IdModif = 0
        IdDecision = 0
        IdDrawingBudget = 0
        BudgetCode = ""
        BudgetCodeTitle = ""
        IdBudget = 0
        ModifType = myMod.ModifTypes.Unknown
        AmountForecast = 0
        Reason = ""
        BudgetCodeInstance = Nothing
        IsOutcome = False
    End Sub

    Enum Purposes
        ItemsList
        CodesReport
    End Enum

    Public Sub New(ByVal dRow As DataRow, ByVal Purpose As Purposes)
        If Purpose = Purposes.ItemsList Then
            Me.IdModif = dRow("idModif")
            Me.IdDrawingBudget = dRow("idDrawingBudget")
            Me.BudgetCode = dRow("BudgetCode")
            Me.BudgetCodeTitle = dRow("Title")
            Me.IdDecision = dRow("idDecision")
            Me.IdBudget = dRow("idBudget")
            Me.ModifType = dRow("ModifType")
            Me.AmountForecast = dRow("AmountForecast")
            Me.Reason = dRow("Reason")

            Me.Text = ModifTypeName(Me.ModifType)
            Me.SubItems.Add(Me.AmountForecast.ToString("c"))
            Me.SubItems.Add(myMod.LimitStringLength(Me.Reason, 100))
        End If
    End Sub

End Class
