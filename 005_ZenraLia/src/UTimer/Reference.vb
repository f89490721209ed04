' Client proxy for a single SOAP operation, UseTimer, which sends a machine ID, a product name and
' a password and receives a DataSet. Calls go either through Invoke, which blocks, or through
' InvokeAsync. The asynchronous completion flows through a cached callback into the
' UseTimerCompleted event, which carries a UseTimerCompletedEventArgs. The endpoint comes from
' application settings. The shadowed Url and UseDefaultCredentials properties keep default
' credentials on only for a localhost endpoint on port 1024 or higher, until a caller sets the
' credentials property explicitly.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace UTimer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="webtimeSoap", [Namespace]:="http://www.jalsaren.gr/")>  _
    Public Class webtime
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback, built on the first asynchronous call and reused afterwards.
        ''' </summary>
        Private UseTimerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' While false, moving Url from a local endpoint to a non-local one clears default
        ''' credentials automatically.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.ZenraLia_UTimer_webtime
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The shadowed setter just set the flag to true, so it is reset here to keep
                ' automatic clearing possible for a local endpoint.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three must hold: the old URL is local, no caller chose credentials, and the
                ' new URL is not local. MyBase is used so the flag stays false.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any caller assignment freezes the credential choice against later Url changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event UseTimerCompleted As UseTimerCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.jalsaren.gr/UseTimer", RequestNamespace:="http://www.jalsaren.gr/", ResponseNamespace:="http://www.jalsaren.gr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UseTimer(ByVal MachineID As String, ByVal ProductName As String, ByVal Password As String) As System.Data.DataSet
            ' Blocks until the reply arrives. The arguments go out in parameter order, and the
            ' first element of the response is cast to DataSet.
            Dim results() As Object = Me.Invoke("UseTimer", New Object() {MachineID, ProductName, Password})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub UseTimerAsync(ByVal MachineID As String, ByVal ProductName As String, ByVal Password As String)
            Me.UseTimerAsync(MachineID, ProductName, Password, Nothing)
        End Sub
        
        Public Overloads Sub UseTimerAsync(ByVal MachineID As String, ByVal ProductName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.UseTimerOperationCompleted Is Nothing) Then
                Me.UseTimerOperationCompleted = AddressOf Me.OnUseTimerOperationCompleted
            End If
            ' Returns immediately. The cached callback later raises UseTimerCompleted, carrying
            ' userState back.
            Me.InvokeAsync("UseTimer", New Object() {MachineID, ProductName, Password}, Me.UseTimerOperationCompleted, userState)
        End Sub
        
        Private Sub OnUseTimerOperationCompleted(ByVal arg As Object)
            ' UseTimerCompletedEvent is the event's hidden backing field. With no subscriber, the
            ' completed result is discarded.
            If (Not (Me.UseTimerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UseTimerCompleted(Me, New UseTimerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with a matching userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a string that is not an absolute URI.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UseTimerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result runs RaiseExceptionIfNecessary first, so an errored or cancelled call
        ''' throws instead of returning a DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
End Namespace
