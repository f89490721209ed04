''' <summary>
''' A cUserType with no added members; its constructor only forwards the label and value.
''' </summary>
Public Class cModifType
    Inherits cUserType

    Public Sub New(ByVal Label As String, ByVal Value As Integer)
        MyBase.New(Label, Value)
    End Sub
End Class
