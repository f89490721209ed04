''' <summary>
''' List view row for one fund. For the FundsList purpose it copies the row's ids, title and amount,
''' then shows the title with the amount as a currency sub-item; for FundsReport nothing is read.
''' The parameterless constructor sets every field to zero or empty.
''' </summary>
Public Class cFund
    Inherits ListViewItem
    Public IdFund As Integer
    Public IdFundSource As Integer
    Public IdBudget As Integer
    Public Title As String
    Public Fund As Decimal
    Public Sub New()
        IdFund = 0
        IdFundSource = 0
        IdBudget = 0
        Title = ""
        Fund = 0

    End Sub
    Public Sub New(ByVal dRow As DataRow, ByVal Purpose As Purposes)
        If Purpose = Purposes.FundsList Then
            Me.IdFund = dRow("idFund")
            Me.IdFundSource = dRow("idFundSource")
            Me.Title = dRow("Title")
            Me.Fund = dRow("Fund")
            Me.IdBudget = dRow("idBudget")

            Me.Text = Me.Title
            Me.SubItems.Add(Me.Fund.ToString("c"))
        End If
    End Sub
    Enum Purposes
        FundsList
        FundsReport
    End Enum
End Class
