Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' Immutable record: fields are assigned only in the constructor and exposed through read-only
''' properties.
''' </summary>
Public Class clsDocument

#Region "Properties"
    Private mTitle As String
    Private mResourceName As String

    Private mDescription As String
    Private mDocURL As String

#End Region

    ''' <summary>
    ''' Title and ResourceName are stored without checks; an omitted Description or DocumentURL is
    ''' stored as an empty string, not Nothing.
    ''' </summary>
    Public Sub New(Title As String, ResourceName As String, Optional Description As String = "", Optional DocumentURL As String = "")
        mTitle = Title
        mResourceName = ResourceName
        mDescription = Description
        mDocURL = DocumentURL
    End Sub

#Region "Access Properties"
    ''' <summary>
    ''' Title to show for links (actually the link itself)
    ''' </summary>
    Public ReadOnly Property Title() As String
        Get
            Return mTitle
        End Get
    End Property

    ''' <summary>
    ''' Resource (file name) to find this document
    ''' </summary>
    Public ReadOnly Property ResourceName() As String
        Get
            Return mResourceName
        End Get
    End Property

    ''' <summary>
    ''' Description of this document
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return mDescription
        End Get
    End Property

    ''' <summary>
    ''' If this document resides on the web, includes link, otherwise empty string
    ''' </summary>
    Public ReadOnly Property DocumentURL() As String
        Get
            Return mDocURL
        End Get
    End Property

#End Region

End Class
