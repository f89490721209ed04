' Client proxy for a remote SOAP update service, giving each remote operation three entry points:
' a blocking method, a pair of Async overloads, and a completion event. The blocking method calls
' Invoke with its arguments packed in order into an object array. The Async overloads start
' InvokeAsync with a SendOrPostCallback that is created on first use and cached per operation.
' That callback converts the base class's InvokeCompletedEventArgs into the event's argument type
' and raises the event. The constructor reads the endpoint from application settings, and the
' shadowed Url and UseDefaultCredentials properties share one flag, so default credentials the
' constructor switched on for a localhost endpoint are switched off again when Url later moves to
' a non-local host.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace UPDSrvc
    
    ''' <summary>
    ''' The binding name ties every operation below to the one SOAP binding named updSoap.
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="updSoap", [Namespace]:="http://www.vendor.example/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class upd
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for RecordUpdateAsync. It stays Nothing until the first asynchronous
        ''' RecordUpdate call, which stores it, and every later call reuses it. Each delegate field
        ''' below follows the same rule for its own operation.
        ''' </summary>
        Private RecordUpdateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecordNewUpdateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecordFreeUpdateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecordFreeUpdateNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecordDemoUpdateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileVersionNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NewUpdateInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CandDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CandDownloadFreeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsRegValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsServiceReadyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileHashOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Set to true by the constructor for a non-local endpoint, and by every assignment through
        ''' the shadowed UseDefaultCredentials setter. It stays false only when the constructor
        ''' itself turned default credentials on for a localhost endpoint, and only while it is
        ''' false may the Url setter turn them off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application setting ZenraLia_UPDSrvc_upd, so editing that
            ' setting redirects every call. Me.Url goes through the shadowed setter. MyBase.Url is
            ' not yet set from the setting at this point, so credentials are not touched there.
            Me.Url = My.MySettings.Default.ZenraLia_UPDSrvc_upd
            ' A localhost endpoint on port 1024 or higher gets default credentials automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This reset must come after the assignment above, because the shadowed setter has
                ' just set the flag to true. In the other order the flag would stay true, and the
                ' Url setter would never withdraw the automatic credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the credentials are treated as chosen, so later Url
                ' changes never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadowed so that changing the endpoint can adjust credentials before the new value takes
        ''' effect. Code that holds this object through a SoapHttpClientProtocol reference reaches
        ''' the base property and skips that logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' MyBase.Url is still the old endpoint here, so this test must run before the
                ' assignment below. Example: old endpoint host localhost, port 8080, flag false,
                ' and a new endpoint on another host. All three tests pass, so default credentials
                ' are turned off. With the flag true, or an old endpoint on port 80, nothing
                ' changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written to MyBase rather than Me so the flag stays false. The shadowed
                    ' setter would mark the credentials as explicitly chosen and disable any later
                    ' automatic handling.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The assignment happens whether or not credentials were touched, so a new
                ' endpoint always takes effect.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that any choice a caller makes, true or false, is recorded and from then on
        ''' overrides the automatic handling in the Url setter. Like Url, it is bypassed when the
        ''' object is reached through a base-class reference.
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
        ''' Raised only from OnRecordUpdateOperationCompleted, after a RecordUpdateAsync call
        ''' finishes. Each event below pairs in the same way with the Async method of its own
        ''' operation.
        ''' </summary>
        Public Event RecordUpdateCompleted As RecordUpdateCompletedEventHandler
        
        Public Event RecordNewUpdateCompleted As RecordNewUpdateCompletedEventHandler
        
        Public Event RecordFreeUpdateCompleted As RecordFreeUpdateCompletedEventHandler
        
        Public Event RecordFreeUpdateNewCompleted As RecordFreeUpdateNewCompletedEventHandler
        
        Public Event RecordDemoUpdateCompleted As RecordDemoUpdateCompletedEventHandler
        
        Public Event GetFileVersionCompleted As GetFileVersionCompletedEventHandler
        
        Public Event GetFileVersionNewCompleted As GetFileVersionNewCompletedEventHandler
        
        Public Event UpdateInfoCompleted As UpdateInfoCompletedEventHandler
        
        Public Event NewUpdateInfoCompleted As NewUpdateInfoCompletedEventHandler
        
        Public Event CandDownloadCompleted As CandDownloadCompletedEventHandler
        
        Public Event CandDownloadFreeCompleted As CandDownloadFreeCompletedEventHandler
        
        Public Event IsRegValidCompleted As IsRegValidCompletedEventHandler
        
        Public Event IsServiceReadyCompleted As IsServiceReadyCompletedEventHandler
        
        Public Event GetFileHashCompleted As GetFileHashCompletedEventHandler
        
        Public Event PingCompleted As PingCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped: the request body is one element named after the operation,
        ''' with one child per parameter named after that parameter. Renaming a parameter here
        ''' therefore changes the message sent. The first attribute argument is the SOAPAction value
        ''' sent with the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/RecordUpdate", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RecordUpdate(ByVal RegNum As String, ByVal ProductName As String, ByVal Password As String)
            ' Invoke finds the method named RecordUpdate on this class and serializes the array by
            ' position against its parameters, so the string and the array order must match the
            ' signature. It blocks until the reply arrives and throws on a SOAP fault or transport
            ' failure. No result is read because the operation returns nothing.
            Me.Invoke("RecordUpdate", New Object() {RegNum, ProductName, Password})
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completion event reports a Nothing UserState and the
        ''' call carries no token of its own for CancelAsync.
        ''' </summary>
        Public Overloads Sub RecordUpdateAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal Password As String)
            Me.RecordUpdateAsync(RegNum, ProductName, Password, Nothing)
        End Sub
        
        Public Overloads Sub RecordUpdateAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal Password As String, ByVal userState As Object)
            ' The delegate is built only once. Repeated calls reuse the cached field instead of
            ' allocating a new delegate each time.
            If (Me.RecordUpdateOperationCompleted Is Nothing) Then
                Me.RecordUpdateOperationCompleted = AddressOf Me.OnRecordUpdateOperationCompleted
            End If
            ' Returns at once while the request runs in the background. The base class posts the
            ' callback through the synchronization context that was current when this method was
            ' called, so on a UI thread the event arrives back on that thread.
            Me.InvokeAsync("RecordUpdate", New Object() {RegNum, ProductName, Password}, Me.RecordUpdateOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecordUpdateOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is Nothing while no handler is attached. In that
            ' case the outcome, including any Error, is silently dropped, so subscribe before
            ' starting the call.
            If (Not (Me.RecordUpdateCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes its InvokeCompletedEventArgs to this callback as a plain
                ' Object, so the cast recovers Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A void operation reports through plain AsyncCompletedEventArgs: there is no
                ' result, only the error, the cancel flag and the caller's token.
                RaiseEvent RecordUpdateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as RecordUpdate, with MachineID inserted third. The sync method and both
        ''' Async overloads must keep RegNum, ProductName, MachineID, Password in that order in
        ''' their arrays.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/RecordNewUpdate", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RecordNewUpdate(ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
            Me.Invoke("RecordNewUpdate", New Object() {RegNum, ProductName, MachineID, Password})
        End Sub
        
        Public Overloads Sub RecordNewUpdateAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
            Me.RecordNewUpdateAsync(RegNum, ProductName, MachineID, Password, Nothing)
        End Sub
        
        Public Overloads Sub RecordNewUpdateAsync(ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String, ByVal userState As Object)
            If (Me.RecordNewUpdateOperationCompleted Is Nothing) Then
                Me.RecordNewUpdateOperationCompleted = AddressOf Me.OnRecordNewUpdateOperationCompleted
            End If
            ' The argument array is rebuilt here independently of the blocking method, so a change
            ' to the parameter list has to be made in both places.
            Me.InvokeAsync("RecordNewUpdate", New Object() {RegNum, ProductName, MachineID, Password}, Me.RecordNewUpdateOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecordNewUpdateOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecordNewUpdateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecordNewUpdateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no RegNum, so ProductName leads the argument array. Otherwise this follows the
        ''' void-operation pattern of RecordUpdate.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/RecordFreeUpdate", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RecordFreeUpdate(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
            Me.Invoke("RecordFreeUpdate", New Object() {ProductName, MachineID, Password})
        End Sub
        
        Public Overloads Sub RecordFreeUpdateAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
            Me.RecordFreeUpdateAsync(ProductName, MachineID, Password, Nothing)
        End Sub
        
        Public Overloads Sub RecordFreeUpdateAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String, ByVal userState As Object)
            If (Me.RecordFreeUpdateOperationCompleted Is Nothing) Then
                Me.RecordFreeUpdateOperationCompleted = AddressOf Me.OnRecordFreeUpdateOperationCompleted
            End If
            Me.InvokeAsync("RecordFreeUpdate", New Object() {ProductName, MachineID, Password}, Me.RecordFreeUpdateOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecordFreeUpdateOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecordFreeUpdateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecordFreeUpdateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven string arguments. A swapped pair in any of the three arrays would still compile
        ''' and send, but each value would travel under the other parameter's element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/RecordFreeUpdateNew", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RecordFreeUpdateNew(ByVal ProductName As String, ByVal MachineID As String, ByVal OrgTitle As String, ByVal LaborTitle As String, ByVal Representative As String, ByVal Phone As String, ByVal Password As String)
            Me.Invoke("RecordFreeUpdateNew", New Object() {ProductName, MachineID, OrgTitle, LaborTitle, Representative, Phone, Password})
        End Sub
        
        Public Overloads Sub RecordFreeUpdateNewAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal OrgTitle As String, ByVal LaborTitle As String, ByVal Representative As String, ByVal Phone As String, ByVal Password As String)
            Me.RecordFreeUpdateNewAsync(ProductName, MachineID, OrgTitle, LaborTitle, Representative, Phone, Password, Nothing)
        End Sub
        
        Public Overloads Sub RecordFreeUpdateNewAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal OrgTitle As String, ByVal LaborTitle As String, ByVal Representative As String, ByVal Phone As String, ByVal Password As String, ByVal userState As Object)
            If (Me.RecordFreeUpdateNewOperationCompleted Is Nothing) Then
                Me.RecordFreeUpdateNewOperationCompleted = AddressOf Me.OnRecordFreeUpdateNewOperationCompleted
            End If
            ' The position of every argument must match the blocking signature, because Invoke and
            ' InvokeAsync map the array to parameter names by index.
            Me.InvokeAsync("RecordFreeUpdateNew", New Object() {ProductName, MachineID, OrgTitle, LaborTitle, Representative, Phone, Password}, Me.RecordFreeUpdateNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecordFreeUpdateNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecordFreeUpdateNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecordFreeUpdateNewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape and argument order as RecordFreeUpdate, sent as a separate operation with its
        ''' own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/RecordDemoUpdate", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RecordDemoUpdate(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
            Me.Invoke("RecordDemoUpdate", New Object() {ProductName, MachineID, Password})
        End Sub
        
        Public Overloads Sub RecordDemoUpdateAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
            Me.RecordDemoUpdateAsync(ProductName, MachineID, Password, Nothing)
        End Sub
        
        Public Overloads Sub RecordDemoUpdateAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String, ByVal userState As Object)
            If (Me.RecordDemoUpdateOperationCompleted Is Nothing) Then
                Me.RecordDemoUpdateOperationCompleted = AddressOf Me.OnRecordDemoUpdateOperationCompleted
            End If
            Me.InvokeAsync("RecordDemoUpdate", New Object() {ProductName, MachineID, Password}, Me.RecordDemoUpdateOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecordDemoUpdateOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecordDemoUpdateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecordDemoUpdateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' First value-returning operation: the reply's return value is read back from the results
        ''' array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/GetFileVersion", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileVersion(ByVal FileName As String) As String
            Dim results() As Object = Me.Invoke("GetFileVersion", New Object() {FileName})
            ' For a wrapped response, index 0 holds the return value. A Nothing reply stays
            ' Nothing after the cast to String, so callers must handle a missing version.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetFileVersionAsync(ByVal FileName As String)
            Me.GetFileVersionAsync(FileName, Nothing)
        End Sub
        
        Public Overloads Sub GetFileVersionAsync(ByVal FileName As String, ByVal userState As Object)
            If (Me.GetFileVersionOperationCompleted Is Nothing) Then
                Me.GetFileVersionOperationCompleted = AddressOf Me.OnGetFileVersionOperationCompleted
            End If
            Me.InvokeAsync("GetFileVersion", New Object() {FileName}, Me.GetFileVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Value-returning operations hand the whole Results array to their own
                ' event-argument type, so the handler can read the result together with Error,
                ' Cancelled and UserState.
                RaiseEvent GetFileVersionCompleted(Me, New GetFileVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same single-string pattern as GetFileVersion, but the wire element is named AssemblyName
        ''' instead of FileName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/GetFileVersionNew", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileVersionNew(ByVal AssemblyName As String) As String
            Dim results() As Object = Me.Invoke("GetFileVersionNew", New Object() {AssemblyName})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetFileVersionNewAsync(ByVal AssemblyName As String)
            Me.GetFileVersionNewAsync(AssemblyName, Nothing)
        End Sub
        
        Public Overloads Sub GetFileVersionNewAsync(ByVal AssemblyName As String, ByVal userState As Object)
            If (Me.GetFileVersionNewOperationCompleted Is Nothing) Then
                Me.GetFileVersionNewOperationCompleted = AddressOf Me.OnGetFileVersionNewOperationCompleted
            End If
            Me.InvokeAsync("GetFileVersionNew", New Object() {AssemblyName}, Me.GetFileVersionNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileVersionNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileVersionNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileVersionNewCompleted(Me, New GetFileVersionNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument string operation. Its result is passed back unchanged as the first element
        ''' of the results array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/UpdateInfo", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateInfo(ByVal ProductName As String, ByVal Password As String) As String
            Dim results() As Object = Me.Invoke("UpdateInfo", New Object() {ProductName, Password})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateInfoAsync(ByVal ProductName As String, ByVal Password As String)
            Me.UpdateInfoAsync(ProductName, Password, Nothing)
        End Sub
        
        Public Overloads Sub UpdateInfoAsync(ByVal ProductName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.UpdateInfoOperationCompleted Is Nothing) Then
                Me.UpdateInfoOperationCompleted = AddressOf Me.OnUpdateInfoOperationCompleted
            End If
            Me.InvokeAsync("UpdateInfo", New Object() {ProductName, Password}, Me.UpdateInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateInfoCompleted(Me, New UpdateInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as UpdateInfo but a distinct remote operation. Mixing the two names in
        ''' Invoke and InvokeAsync would call the wrong service method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/NewUpdateInfo", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NewUpdateInfo(ByVal ProductName As String, ByVal Password As String) As String
            Dim results() As Object = Me.Invoke("NewUpdateInfo", New Object() {ProductName, Password})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub NewUpdateInfoAsync(ByVal ProductName As String, ByVal Password As String)
            Me.NewUpdateInfoAsync(ProductName, Password, Nothing)
        End Sub
        
        Public Overloads Sub NewUpdateInfoAsync(ByVal ProductName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.NewUpdateInfoOperationCompleted Is Nothing) Then
                Me.NewUpdateInfoOperationCompleted = AddressOf Me.OnNewUpdateInfoOperationCompleted
            End If
            Me.InvokeAsync("NewUpdateInfo", New Object() {ProductName, Password}, Me.NewUpdateInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnNewUpdateInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.NewUpdateInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NewUpdateInfoCompleted(Me, New NewUpdateInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Boolean and Integer arguments are boxed into the object array and serialized as
        ''' their XML types. The reply is deserialized into a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/CandDownload", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CandDownload(ByVal IsRegistered As Boolean, ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal TrialDays As Integer, ByVal FileName As String, ByVal Password As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("CandDownload", New Object() {IsRegistered, RegNum, ProductName, MachineID, TrialDays, FileName, Password})
            ' CType passes a Nothing reply through as Nothing, and throws InvalidCastException if
            ' index 0 holds anything other than a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub CandDownloadAsync(ByVal IsRegistered As Boolean, ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal TrialDays As Integer, ByVal FileName As String, ByVal Password As String)
            Me.CandDownloadAsync(IsRegistered, RegNum, ProductName, MachineID, TrialDays, FileName, Password, Nothing)
        End Sub
        
        Public Overloads Sub CandDownloadAsync(ByVal IsRegistered As Boolean, ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal TrialDays As Integer, ByVal FileName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.CandDownloadOperationCompleted Is Nothing) Then
                Me.CandDownloadOperationCompleted = AddressOf Me.OnCandDownloadOperationCompleted
            End If
            Me.InvokeAsync("CandDownload", New Object() {IsRegistered, RegNum, ProductName, MachineID, TrialDays, FileName, Password}, Me.CandDownloadOperationCompleted, userState)
        End Sub
        
        Private Sub OnCandDownloadOperationCompleted(ByVal arg As Object)
            If (Not (Me.CandDownloadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reaches asynchronous callers only inside the Results array carried
                ' by CandDownloadCompletedEventArgs.
                RaiseEvent CandDownloadCompleted(Me, New CandDownloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four-string variant of CandDownload without IsRegistered, RegNum or TrialDays. It also
        ''' returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/CandDownloadFree", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CandDownloadFree(ByVal ProductName As String, ByVal MachineID As String, ByVal FileName As String, ByVal Password As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("CandDownloadFree", New Object() {ProductName, MachineID, FileName, Password})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub CandDownloadFreeAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal FileName As String, ByVal Password As String)
            Me.CandDownloadFreeAsync(ProductName, MachineID, FileName, Password, Nothing)
        End Sub
        
        Public Overloads Sub CandDownloadFreeAsync(ByVal ProductName As String, ByVal MachineID As String, ByVal FileName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.CandDownloadFreeOperationCompleted Is Nothing) Then
                Me.CandDownloadFreeOperationCompleted = AddressOf Me.OnCandDownloadFreeOperationCompleted
            End If
            Me.InvokeAsync("CandDownloadFree", New Object() {ProductName, MachineID, FileName, Password}, Me.CandDownloadFreeOperationCompleted, userState)
        End Sub
        
        Private Sub OnCandDownloadFreeOperationCompleted(ByVal arg As Object)
            If (Not (Me.CandDownloadFreeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CandDownloadFreeCompleted(Me, New CandDownloadFreeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The answer comes back as a String, not a Boolean, so callers must interpret its text
        ''' themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/IsRegValid", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsRegValid(ByVal RegNum As String, ByVal Password As String) As String
            Dim results() As Object = Me.Invoke("IsRegValid", New Object() {RegNum, Password})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub IsRegValidAsync(ByVal RegNum As String, ByVal Password As String)
            Me.IsRegValidAsync(RegNum, Password, Nothing)
        End Sub
        
        Public Overloads Sub IsRegValidAsync(ByVal RegNum As String, ByVal Password As String, ByVal userState As Object)
            If (Me.IsRegValidOperationCompleted Is Nothing) Then
                Me.IsRegValidOperationCompleted = AddressOf Me.OnIsRegValidOperationCompleted
            End If
            Me.InvokeAsync("IsRegValid", New Object() {RegNum, Password}, Me.IsRegValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsRegValidOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsRegValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsRegValidCompleted(Me, New IsRegValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/IsServiceReady", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsServiceReady() As Boolean
            ' New Object(-1) {} is a zero-length array, because the operation takes no parameters.
            Dim results() As Object = Me.Invoke("IsServiceReady", New Object(-1) {})
            ' If the reply's value is Nothing, CType to Boolean yields False rather than throwing,
            ' so a missing answer looks the same as a negative one.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsServiceReadyAsync()
            Me.IsServiceReadyAsync(Nothing)
        End Sub
        
        Public Overloads Sub IsServiceReadyAsync(ByVal userState As Object)
            If (Me.IsServiceReadyOperationCompleted Is Nothing) Then
                Me.IsServiceReadyOperationCompleted = AddressOf Me.OnIsServiceReadyOperationCompleted
            End If
            ' The zero-length array is passed here as well, since InvokeAsync still needs an
            ' argument array even when there are no parameters.
            Me.InvokeAsync("IsServiceReady", New Object(-1) {}, Me.IsServiceReadyOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsServiceReadyOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsServiceReadyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsServiceReadyCompleted(Me, New IsServiceReadyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-string pattern again. The returned String is whatever text the service sends back
        ''' for FileName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/GetFileHash", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileHash(ByVal FileName As String) As String
            Dim results() As Object = Me.Invoke("GetFileHash", New Object() {FileName})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetFileHashAsync(ByVal FileName As String)
            Me.GetFileHashAsync(FileName, Nothing)
        End Sub
        
        Public Overloads Sub GetFileHashAsync(ByVal FileName As String, ByVal userState As Object)
            If (Me.GetFileHashOperationCompleted Is Nothing) Then
                Me.GetFileHashOperationCompleted = AddressOf Me.OnGetFileHashOperationCompleted
            End If
            Me.InvokeAsync("GetFileHash", New Object() {FileName}, Me.GetFileHashOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileHashOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileHashCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileHashCompleted(Me, New GetFileHashCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/Ping", RequestNamespace:="http://www.vendor.example/", ResponseNamespace:="http://www.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Ping() As Integer
            Dim results() As Object = Me.Invoke("Ping", New Object(-1) {})
            ' CType turns a Nothing reply into 0, which cannot be told apart from a genuine zero
            ' result.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub PingAsync()
            Me.PingAsync(Nothing)
        End Sub
        
        Public Overloads Sub PingAsync(ByVal userState As Object)
            If (Me.PingOperationCompleted Is Nothing) Then
                Me.PingOperationCompleted = AddressOf Me.OnPingOperationCompleted
            End If
            Me.InvokeAsync("Ping", New Object(-1) {}, Me.PingOperationCompleted, userState)
        End Sub
        
        Private Sub OnPingOperationCompleted(ByVal arg As Object)
            If (Not (Me.PingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like the other value-returning callbacks, the Integer stays boxed inside Results
                ' until PingCompletedEventArgs reads it.
                RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class. userState must be the same object that was passed to the
        ''' Async call you want to stop.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' An endpoint counts as local only when its host equals localhost, compared
        ''' case-insensitively, and its port is 1024 or higher. Example: host localhost with no
        ''' explicit port under http gets port 80 and returns false, while host localhost on port
        ''' 8080 returns true. A numeric loopback host fails the string test.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns false before any parsing is attempted.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string. A
            ' bad endpoint setting therefore surfaces from the constructor, and a bad assignment
            ' from the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
