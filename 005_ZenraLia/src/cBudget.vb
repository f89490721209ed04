''' <summary>
''' List view row for one budget, filled from a data row only when the purpose is BudgetsList. With
''' BudgetsReport, or with the parameterless constructor, the fields keep their defaults and no
''' sub-items are added. The item text is the budget year, followed by funds, rest and used funds as
''' currency sub-items in that order. Colour and icon come from the active and closed flags, and
''' active takes precedence: an active budget is green with image 0 even if closed. An inactive
''' closed budget gets image 1, and any other gets no image (-1). A rest of exactly zero shows as "-
''' -" instead of a currency zero.
''' </summary>
Public Class cBudget
    Inherits ListViewItem
    Public IdBudget As Integer = 0
    Public Funds As Decimal = 0
    Public Rest As Decimal = 0
    Public UsedFunds As Decimal = 0
    Public InitialFunds As Decimal = 0
    Public Movements As Integer = 0

    Public IsModification As Boolean = False
    Public IsActive As Boolean = False
    Public IsClosed As Boolean = False
    Public BudgetYear As Integer
    Public Vouchers As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Enum Purposes
        BudgetsList
        BudgetsReport
    End Enum
    Public Sub New(ByVal dRow As DataRow, ByVal Purpose As Purposes)

        If Purpose = Purposes.BudgetsList Then
            Me.IdBudget = dRow("idBudget")
            Me.Funds = dRow("Funds")
            Me.Rest = dRow("Rest")
            Me.UsedFunds = dRow("UsedFunds")
            Me.InitialFunds = dRow("InitialFunds")
            Me.IsModification = dRow("IsModification")
            Me.BudgetYear = dRow("BudgetYear")
            Me.IsActive = dRow("IsActive")
            Me.Movements = dRow("Movements")
            Me.Vouchers = dRow("Vouchers")
            Me.IsClosed = dRow("isClosed")

            If Me.IsActive Then
                Me.ForeColor = Color.Green
                Me.ImageIndex = 0
            Else
                Me.ForeColor = Color.Black
                If Me.IsClosed Then
                    Me.ImageIndex = 1
                Else
                    Me.ImageIndex = -1
                End If

            End If

            Me.Text = Me.BudgetYear
            Me.SubItems.Add(Me.Funds.ToString("c"))
            If Me.Rest = 0 Then
                Me.SubItems.Add("- -")
            Else
                Me.SubItems.Add(Me.Rest.ToString("c"))
            End If
            Me.SubItems.Add(Me.UsedFunds.ToString("c"))

        End If

    End Sub
End Class
