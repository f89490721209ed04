' Is a list-view row that displays the given text with the label as its single sub-item, and
' carries a field name, a data type and a column index beside them as plain stored values.
Imports System.Windows.Forms

Public Class cMapItem
    Inherits ListViewItem
    Private mFieldName As String
    Private mLabel As String
    Private mColumnIndex As Integer
    Private mDataType As String

    Public Sub New(ByVal Text As String, ByVal FieldName As String, ByVal Label As String, ByVal DataType As String, ByVal ColumnIndex As Integer)
        Me.Text = Text
        mFieldName = FieldName
        mDataType = DataType
        mLabel = Label
        mColumnIndex = ColumnIndex
        ' Only the constructor adds the sub-item, so setting Label later changes the stored value
        ' but not the text shown in the second column.
        Me.SubItems.Add(Label)
    End Sub
    Public Property FieldName() As String
        Get
            Return mFieldName
        End Get
        Set(ByVal val As String)
            mFieldName = val
        End Set
    End Property
    Public Property Label() As String
        Get
            Return mLabel
        End Get
        Set(ByVal val As String)
            mLabel = val
        End Set
    End Property
    Public Property DataType() As String
        Get
            Return mDataType
        End Get
        Set(ByVal val As String)
            mDataType = val
        End Set
    End Property
    Public Property ColumnIndex() As Integer
        Get
            Return mColumnIndex
        End Get
        Set(ByVal val As Integer)
            mColumnIndex = val
        End Set
    End Property
End Class
