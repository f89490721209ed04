' Represents a ListView row whose text is a DataRow's Title and whose Tag is its ID, with ItemType
' marking it as income or outcome.
Imports System.Windows.Forms

Public Class cUnbindedItem
    Inherits ListViewItem
    ''' <summary>
    ''' The values start at 1, so the parameterless constructor leaves ItemType at 0, which matches
    ''' neither value.
    ''' </summary>
    Public Enum ItemTypes
        Income = 1
        Outcome = 2
    End Enum
    Public ItemType As ItemTypes
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal dRow As DataRow, ByVal iType As ItemTypes)
        MyBase.New()
        MyBase.Text = dRow("Title")
        MyBase.Tag = dRow("ID")
        ItemType = iType
    End Sub
End Class
