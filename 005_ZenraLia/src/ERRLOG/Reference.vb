' A SOAP client for a remote error-logging service: logerr sends error reports and a ping, and
' each operation is offered as a blocking call and as an Async call that reports back through an
' event. Every blocking call packs its arguments into an object array in parameter order, passes
' it to the base class Invoke, and casts the first returned element to the result type. Each Async
' call hands a cached callback to InvokeAsync along with the caller's userState; the callback
' wraps the base InvokeCompletedEventArgs in a typed CompletedEventArgs and raises the matching
' event. The Url and UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly
' flag, so default credentials switched on for a localhost endpoint are switched off again when
' the URL moves elsewhere, unless the caller set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ERRLOG
    
    ''' <summary>
    ''' The WebServiceBinding attribute names the SOAP binding that the methods below belong to.
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync, CancelAsync and the base Url and
    ''' credential properties that this class shadows.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="logerrSoap", [Namespace]:="http://www.errorlog.example/")>  _
    Public Class logerr
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One callback field exists per operation. Each starts as Nothing, is created on the first
        ''' Async call of that operation, and is reused by every later call.
        ''' </summary>
        Private ResendErrorsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResendNewErrorsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LogErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LogNewErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials, or once the constructor has
        ''' found a non-local URL. While it is False, the Url setter may turn default credentials
        ''' off by itself.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from application settings. A localhost endpoint turns on default
        ''' credentials but leaves the flag False, so a later move to a remote URL can undo that
        ''' choice.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter below, not straight to the base
            ' property.
            Me.Url = My.MySettings.Default.ZenraLia_ERRLOG_logerr
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Sets the shadowed property, which forces the flag to True. The next line puts it
                ' back to False so the choice still counts as automatic.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a remote endpoint, the base default for UseDefaultCredentials is kept, and
                ' the Url setter is told never to change it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a change of endpoint can also change the credential
        ''' setting.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The write goes to MyBase on purpose, so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property counts as the caller's choice, and from then on the
        ''' Url setter no longer changes it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' For each event declared here, Visual Basic creates a hidden field named after the event
        ''' plus "Event"; the completion handlers test that field for Nothing.
        ''' </summary>
        Public Event ResendErrorsCompleted As ResendErrorsCompletedEventHandler
        
        Public Event ResendNewErrorsCompleted As ResendNewErrorsCompletedEventHandler
        
        Public Event LogErrorCompleted As LogErrorCompletedEventHandler
        
        Public Event LogNewErrorCompleted As LogNewErrorCompletedEventHandler
        
        Public Event PingCompleted As PingCompletedEventHandler
        
        ''' <summary>
        ''' SoapDocumentMethod maps this method to its SOAP action, using literal encoding with the
        ''' parameters wrapped in one element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.errorlog.example/ResendErrors", RequestNamespace:="http://www.errorlog.example/", ResponseNamespace:="http://www.errorlog.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResendErrors(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal DSERRORS As System.Data.DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String) As Boolean
            ' The order of the array must match the order of the parameters in the service
            ' operation, because Invoke serializes the values by position. DSERRORS is sent as a
            ' serialized DataSet.
            Dim results() As Object = Me.Invoke("ResendErrors", New Object() {Customer, Phone, AFM, DSERRORS, AppName, Built, Password})
            ' Invoke returns the response values as an array, and element 0 holds the return
            ' value. Under Option Strict Off, CType converts it at run time.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Shorthand for the overload below, with no userState.
        ''' </summary>
        Public Overloads Sub ResendErrorsAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal DSERRORS As System.Data.DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String)
            Me.ResendErrorsAsync(Customer, Phone, AFM, DSERRORS, AppName, Built, Password, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState lets the caller tell several pending calls apart in the completion event and
        ''' is the key that CancelAsync uses.
        ''' </summary>
        Public Overloads Sub ResendErrorsAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal DSERRORS As System.Data.DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String, ByVal userState As Object)
            ' The callback delegate is built once and kept, so later calls reuse the same
            ' instance.
            If (Me.ResendErrorsOperationCompleted Is Nothing) Then
                Me.ResendErrorsOperationCompleted = AddressOf Me.OnResendErrorsOperationCompleted
            End If
            ' Returns at once. The result arrives later through OnResendErrorsOperationCompleted.
            Me.InvokeAsync("ResendErrors", New Object() {Customer, Phone, AFM, DSERRORS, AppName, Built, Password}, Me.ResendErrorsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether the call succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnResendErrorsOperationCompleted(ByVal arg As Object)
            ' Without subscribers, nothing is built and the result is dropped.
            If (Not (Me.ResendErrorsCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs to this callback, so the
                ' cast matches what InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error and Cancelled are passed on unchanged. Result on the new args
                ' rethrows any error when read.
                RaiseEvent ResendErrorsCompleted(Me, New ResendErrorsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as ResendErrors, with MachineID placed between AFM and DSERRORS.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.errorlog.example/ResendNewErrors", RequestNamespace:="http://www.errorlog.example/", ResponseNamespace:="http://www.errorlog.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResendNewErrors(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal DSERRORS As System.Data.DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String) As Boolean
            ' MachineID sits fourth in the array, matching its place among the parameters.
            Dim results() As Object = Me.Invoke("ResendNewErrors", New Object() {Customer, Phone, AFM, MachineID, DSERRORS, AppName, Built, Password})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ResendNewErrorsAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal DSERRORS As System.Data.DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String)
            Me.ResendNewErrorsAsync(Customer, Phone, AFM, MachineID, DSERRORS, AppName, Built, Password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached callback and event, separate from ResendErrors, so their completions
        ''' never cross.
        ''' </summary>
        Public Overloads Sub ResendNewErrorsAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal DSERRORS As System.Data.DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String, ByVal userState As Object)
            If (Me.ResendNewErrorsOperationCompleted Is Nothing) Then
                Me.ResendNewErrorsOperationCompleted = AddressOf Me.OnResendNewErrorsOperationCompleted
            End If
            Me.InvokeAsync("ResendNewErrors", New Object() {Customer, Phone, AFM, MachineID, DSERRORS, AppName, Built, Password}, Me.ResendNewErrorsOperationCompleted, userState)
        End Sub
        
        Private Sub OnResendNewErrorsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResendNewErrorsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ResendNewErrorsCompleted(Me, New ResendNewErrorsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reports one error as separate text fields rather than as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.errorlog.example/LogError", RequestNamespace:="http://www.errorlog.example/", ResponseNamespace:="http://www.errorlog.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogError(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String) As Boolean
            ' The nine values go in parameter order, from Customer through Password.
            Dim results() As Object = Me.Invoke("LogError", New Object() {Customer, Phone, AFM, Message, Method, ModuleName, AppName, Built, Password})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub LogErrorAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String)
            Me.LogErrorAsync(Customer, Phone, AFM, Message, Method, ModuleName, AppName, Built, Password, Nothing)
        End Sub
        
        Public Overloads Sub LogErrorAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String, ByVal userState As Object)
            If (Me.LogErrorOperationCompleted Is Nothing) Then
                Me.LogErrorOperationCompleted = AddressOf Me.OnLogErrorOperationCompleted
            End If
            Me.InvokeAsync("LogError", New Object() {Customer, Phone, AFM, Message, Method, ModuleName, AppName, Built, Password}, Me.LogErrorOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogErrorCompleted(Me, New LogErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as LogError, with MachineID added after AFM.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.errorlog.example/LogNewError", RequestNamespace:="http://www.errorlog.example/", ResponseNamespace:="http://www.errorlog.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogNewError(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String) As Boolean
            ' Ten values, with MachineID in fourth position.
            Dim results() As Object = Me.Invoke("LogNewError", New Object() {Customer, Phone, AFM, MachineID, Message, Method, ModuleName, AppName, Built, Password})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub LogNewErrorAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String)
            Me.LogNewErrorAsync(Customer, Phone, AFM, MachineID, Message, Method, ModuleName, AppName, Built, Password, Nothing)
        End Sub
        
        Public Overloads Sub LogNewErrorAsync(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String, ByVal userState As Object)
            If (Me.LogNewErrorOperationCompleted Is Nothing) Then
                Me.LogNewErrorOperationCompleted = AddressOf Me.OnLogNewErrorOperationCompleted
            End If
            Me.InvokeAsync("LogNewError", New Object() {Customer, Phone, AFM, MachineID, Message, Method, ModuleName, AppName, Built, Password}, Me.LogNewErrorOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogNewErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogNewErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogNewErrorCompleted(Me, New LogNewErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Ping takes no arguments and returns a Byte instead of a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.errorlog.example/Ping", RequestNamespace:="http://www.errorlog.example/", ResponseNamespace:="http://www.errorlog.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Ping() As Byte
            ' New Object(-1) {} is an empty array, so the request carries no parameters.
            Dim results() As Object = Me.Invoke("Ping", New Object(-1) {})
            ' Element 0 is converted to Byte at run time. A value outside 0 to 255 would make this
            ' conversion throw.
            Return CType(results(0),Byte)
        End Function
        
        Public Overloads Sub PingAsync()
            Me.PingAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same lazy callback and userState pattern as the other Async methods.
        ''' </summary>
        Public Overloads Sub PingAsync(ByVal userState As Object)
            If (Me.PingOperationCompleted Is Nothing) Then
                Me.PingOperationCompleted = AddressOf Me.OnPingOperationCompleted
            End If
            Me.InvokeAsync("Ping", New Object(-1) {}, Me.PingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises PingCompleted only when it has subscribers, as the other completion handlers do.
        ''' </summary>
        Private Sub OnPingOperationCompleted(ByVal arg As Object)
            If (Not (Me.PingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending Async call that was started with
        ''' this userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether the endpoint counts as local. It is local only when the host is
        ''' localhost, compared without regard to case, and the port is 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False before the Uri constructor can be reached.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes the Uri constructor throw, and that
            ' exception propagates to the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion data for ResendErrorsAsync. It holds the raw result array and exposes
    ''' element 0 as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ResendErrorsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The response array from the base class, stored as given and read only by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the completion handler, creates
        ''' instances.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result is valid only after a successful, uncancelled call.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' The base AsyncCompletedEventArgs throws here if the call failed or was
                ' cancelled, so the cast below runs only on a real response.
                Me.RaiseExceptionIfNecessary
                ' The same element-0 convention as the blocking ResendErrors call.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as ResendErrorsCompletedEventArgs, for ResendNewErrorsAsync.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ResendNewErrorsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation before the result array is touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion data for LogErrorAsync, with a Boolean result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class LogErrorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Checks for error or cancellation first, as in the other args classes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion data for LogNewErrorAsync, with a Boolean result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class LogNewErrorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' On a failed or cancelled call, this throws instead of returning a value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion data for PingAsync. It differs from the others only in returning a Byte.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class PingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Mirrors the blocking Ping method and converts element 0 to Byte.
        ''' </summary>
        Public ReadOnly Property Result() As Byte
            Get
                ' An error or cancellation surfaces here as an exception when Result is read, not
                ' when the event is raised.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte)
            End Get
        End Property
    End Class
    
End Namespace
