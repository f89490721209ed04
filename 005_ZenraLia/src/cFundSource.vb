''' <summary>
''' Subclass of cUserType whose second constructor sets the inherited ID and Text.
''' </summary>
Public Class cFundSource
    Inherits cUserType
    Public Sub New()

    End Sub
    Public Sub New(ByVal Label As String, ByVal Value As Integer)
        MyBase.ID = Value
        MyBase.Text = Label
    End Sub
End Class
