' Client proxy for a registration SOAP service that exposes RegisterApp, RegisterNewApp and
' IsServiceReady. Each operation can be called synchronously through Invoke, which blocks and
' returns the first result. It can also be called through InvokeAsync, which later runs a cached
' per-operation callback that raises the matching Completed event with a typed event-args object.
' The endpoint is read from application settings at construction. Url and UseDefaultCredentials
' are shadowed so the two stay coordinated: default credentials are switched on automatically only
' for a localhost endpoint on port 1024 or higher, and dropped again when the URL moves off such a
' host, unless a caller has set the credentials property.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace URegist
    
    ''' <summary>
    ''' The binding attribute ties the operations below to the registSoap binding. Each operation's
    ''' action and namespaces come from its own SoapDocumentMethod attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="registSoap", [Namespace]:="http://www.jalsaren.gr/")>  _
    Public Class regist
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one per operation. Each is created on the first asynchronous call
        ''' of its operation and reused afterwards.
        ''' </summary>
        Private RegisterAppOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterNewAppOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsServiceReadyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the endpoint was not
        ''' local at construction. While it is false, the Url setter may turn default credentials
        ''' off by itself.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter below, not straight to the base
            ' property.
            Me.Url = My.MySettings.Default.ZenraLia_URegist_regist
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Setting the shadowed property above flipped the flag to true, so it has to be
                ' reset here. Without the reset, a later move to a remote URL would keep sending
                ' default credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as explicitly configured, so later Url changes never
                ' alter the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the old URL names localhost on port 8080, the constructor turned
                ' credentials on, and the new URL names a remote host. All three tests hold, so
                ' default credentials are cleared. Writing through MyBase keeps the explicit flag
                ' false.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the test needs the
                ' previous URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment by a caller, True or False, marks the choice as explicit and
                ' stops the Url setter from overriding it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event RegisterAppCompleted As RegisterAppCompletedEventHandler
        
        Public Event RegisterNewAppCompleted As RegisterNewAppCompletedEventHandler
        
        Public Event IsServiceReadyCompleted As IsServiceReadyCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.jalsaren.gr/RegisterApp", RequestNamespace:="http://www.jalsaren.gr/", ResponseNamespace:="http://www.jalsaren.gr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterApp(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal Password As String) As String
            ' Invoke finds the method by this name and its SOAP attribute, sends the arguments in
            ' this order as the method's parameters, and blocks until the reply arrives. A SOAP
            ' fault surfaces as an exception here.
            Dim results() As Object = Me.Invoke("RegisterApp", New Object() {RegNum, ProductName, Email, Password})
            ' The wrapped response carries a single return value at index 0.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegisterAppAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal Password As String)
            ' Passing Nothing as userState leaves the call without a token that CancelAsync could
            ' target.
            Me.RegisterAppAsync(RegNum, ProductName, Email, Password, Nothing)
        End Sub
        
        Public Overloads Sub RegisterAppAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal Password As String, ByVal userState As Object)
            ' The delegate is built once per proxy instance and reused for every later RegisterApp
            ' call.
            If (Me.RegisterAppOperationCompleted Is Nothing) Then
                Me.RegisterAppOperationCompleted = AddressOf Me.OnRegisterAppOperationCompleted
            End If
            ' Returns at once. userState is handed back in the event args and is the key that
            ' CancelAsync uses to find this call.
            Me.InvokeAsync("RegisterApp", New Object() {RegNum, ProductName, Email, Password}, Me.RegisterAppOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterAppOperationCompleted(ByVal arg As Object)
            ' RegisterAppCompletedEvent is the hidden backing field of the event. With no handler
            ' attached, the result is dropped without building event args.
            If (Not (Me.RegisterAppCompletedEvent) Is Nothing) Then
                ' The callback argument is the InvokeCompletedEventArgs produced by InvokeAsync.
                ' Its Results, Error, Cancelled and UserState are copied into the typed args,
                ' whose Result rethrows any error.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterAppCompleted(Me, New RegisterAppCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.jalsaren.gr/RegisterNewApp", RequestNamespace:="http://www.jalsaren.gr/", ResponseNamespace:="http://www.jalsaren.gr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterNewApp(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal MachineID As String, ByVal Password As String) As String
            ' Same flow as RegisterApp, with MachineID as the fourth argument. The array order
            ' must match the parameter order of this method, or values go out under the wrong
            ' element names.
            Dim results() As Object = Me.Invoke("RegisterNewApp", New Object() {RegNum, ProductName, Email, MachineID, Password})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegisterNewAppAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal MachineID As String, ByVal Password As String)
            Me.RegisterNewAppAsync(RegNum, ProductName, Email, MachineID, Password, Nothing)
        End Sub
        
        Public Overloads Sub RegisterNewAppAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal MachineID As String, ByVal Password As String, ByVal userState As Object)
            ' Cached the same way as the RegisterApp callback.
            If (Me.RegisterNewAppOperationCompleted Is Nothing) Then
                Me.RegisterNewAppOperationCompleted = AddressOf Me.OnRegisterNewAppOperationCompleted
            End If
            Me.InvokeAsync("RegisterNewApp", New Object() {RegNum, ProductName, Email, MachineID, Password}, Me.RegisterNewAppOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterNewAppOperationCompleted(ByVal arg As Object)
            ' Skips building event args when nothing is subscribed to RegisterNewAppCompleted.
            If (Not (Me.RegisterNewAppCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterNewAppCompleted(Me, New RegisterNewAppCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.jalsaren.gr/IsServiceReady", RequestNamespace:="http://www.jalsaren.gr/", ResponseNamespace:="http://www.jalsaren.gr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsServiceReady() As Boolean
            ' The operation has no inputs, so a zero-length array (upper bound -1) is passed.
            Dim results() As Object = Me.Invoke("IsServiceReady", New Object(-1) {})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsServiceReadyAsync()
            Me.IsServiceReadyAsync(Nothing)
        End Sub
        
        Public Overloads Sub IsServiceReadyAsync(ByVal userState As Object)
            ' Cached on first use like the other callbacks.
            If (Me.IsServiceReadyOperationCompleted Is Nothing) Then
                Me.IsServiceReadyOperationCompleted = AddressOf Me.OnIsServiceReadyOperationCompleted
            End If
            Me.InvokeAsync("IsServiceReady", New Object(-1) {}, Me.IsServiceReadyOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsServiceReadyOperationCompleted(ByVal arg As Object)
            ' Raises IsServiceReadyCompleted only when a handler is attached. Reading Result there
            ' yields the Boolean reply or throws on error.
            If (Not (Me.IsServiceReadyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsServiceReadyCompleted(Me, New IsServiceReadyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which cancels the pending call that was started with the
            ' same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the URL's host equals localhost, ignoring case, and its port is
        ''' 1024 or higher. For example, localhost on port 80 gives False, localhost on port 8080
        ''' gives True, and a Nothing URL gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' which propagates to the constructor or to the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion data for RegisterApp. Result throws on error or cancellation before reading
    ''' the first element as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterAppCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion data for RegisterNewApp, with a String Result guarded the same way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterNewAppCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion data for IsServiceReady. A Nothing first element converts to False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsServiceReadyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' The Boolean conversion of a Nothing element gives False, so a False Result alone
                ' does not prove the server replied with False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
