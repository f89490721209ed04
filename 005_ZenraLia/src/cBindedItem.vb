''' <summary>
''' Tree node for a budget code built from a data row. Its text is the row's BudgetCode and Title;
''' when a cumulator title is given, that title and " / " go between them, so BudgetCode 10 and
''' Title X give "10 X". Tag holds idDrawingBudget, and neither constructor sets the public fields.
''' </summary>
Public Class cBindedItem
    Inherits TreeNode
    Public Enum ItemTypes
        Income = 1
        Outcome = 2
    End Enum
    Public Enum NodeTypes
        IsTreenode = 1
        IsTypeNode = 2
    End Enum
    Public ItemType As ItemTypes
    Public NodeType As NodeTypes
    Public IdBind As Integer
    Public Title As String
    Public IdDrawingBudget As Integer
    Public ID As Integer
    Public ReqMemberID As Boolean
    Public ReqFriendID As Boolean
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal dRow As DataRow, Optional ByVal CumulatorTitle As String = "")
        If CumulatorTitle.Length = 0 Then
            Me.Text = dRow("BudgetCode") & " " & dRow("Title")
        Else
            Me.Text = dRow("BudgetCode") & " " & CumulatorTitle & " / " & dRow("Title")
        End If

        Me.Tag = dRow("idDrawingBudget")

    End Sub
End Class
