''' <summary>
''' List view row for one budget code, filled from a data row only for the CodesList purpose.
''' Cumulator codes are dark red with image 2, and all others are dark green with image 3. The
''' columns are the code as item text, then the title, a Greek yes or no for the cumulator flag, and
''' the row's CumulateCode. CumulateCode is read from the row but not stored in a field, and
''' AmountForeCast is never set from the row.
''' </summary>
Public Class cBudgetCode
    Inherits ListViewItem

    Public IdDrawingBudget As Integer = 0
    Public BudgetCode As String = ""
    Public IsOutcome As Boolean = False
    Public UsedInBudgets As Boolean = False
    Public IsCumulator As Boolean = False 'Είναι ομαδοποιητής?
    Public CumulateTo As Integer = 0
    Public Title As String = ""
    Public UsedBy As Integer = 0
    Public AmountForeCast As Decimal = 0

    Public Sub New()
        MyBase.New()
    End Sub

    Enum Purposes
        CodesList
        CodesReport
    End Enum

    Public Sub New(ByVal dRow As DataRow, ByVal Purpose As Purposes)
        If Purpose = Purposes.CodesList Then
            Me.IdDrawingBudget = dRow("idDrawingBudget")
            Me.BudgetCode = dRow("BudgetCode")
            Me.IsOutcome = dRow("isOutcome")
            Me.UsedInBudgets = dRow("UsedInBudgets")
            Me.IsCumulator = dRow("isCumulator")
            Me.CumulateTo = dRow("CumulateTo")
            Me.Title = dRow("Title")
            Me.UsedBy = dRow("UsedBy")
            If Me.IsCumulator Then
                Me.ForeColor = Color.DarkRed
                Me.ImageIndex = 2
            Else
                Me.ForeColor = Color.DarkGreen
                Me.ImageIndex = 3
            End If
            Me.Text = Me.BudgetCode
            Me.SubItems.Add(Me.Title)
            If Me.IsCumulator Then
                Me.SubItems.Add("ΝΑΙ")
            Else
                Me.SubItems.Add("ΟΧΙ")
            End If

            Me.SubItems.Add(dRow("CumulateCode"))

        End If

    End Sub

End Class
