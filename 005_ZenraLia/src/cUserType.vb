''' <summary>
''' Pairs a display label with an integer ID. ToString returns the label, so a list control showing
''' these objects displays the label while code reads ID. The parameterless constructor gives ID 0
''' and an empty label.
''' </summary>
Public Class cUserType
    Private cID As Integer
    Private mText As String

    Public Sub New()
        cID = 0
        mText = ""
    End Sub
    Public Sub New(ByVal Label As String, ByVal Value As Integer)
        cID = Value
        mText = Label
    End Sub
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return cID
        End Get
        Set(ByVal Value As Integer)
            cID = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mText
    End Function
End Class
