' Calls a remote SOAP service over HTTP through twelve operations, each offered as a blocking
' method and as an event-based asynchronous pair. A blocking method hands its arguments, in
' declaration order, to the inherited Invoke and casts the first returned element to its return
' type. An asynchronous call lazily stores a completion delegate in that operation's field and
' passes it to InvokeAsync. When the call ends, that delegate's private handler wraps the outcome
' in an operation-specific arguments object and raises the public event. The constructor reads the
' endpoint from application settings, and the shadowed Url and UseDefaultCredentials properties
' share one flag: credentials switched on automatically for a localhost endpoint are switched off
' again when Url moves elsewhere, unless a caller set them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WFlow
    
    ''' <summary>
    ''' The binding name and namespace here must agree with the service description, and each
    ''' method's SOAP action and wrapper namespaces repeat that namespace. DebuggerStepThrough makes
    ''' the debugger step over this class's code rather than into it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="workflowSoap", [Namespace]:="http://www.service-host.example/")>  _
    Public Class workflow
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the completion delegate for one operation, as does each of the eleven fields
        ''' below. Each starts as Nothing, is created on the first asynchronous call of its
        ''' operation and is then reused, so one delegate instance serves every outstanding call of
        ''' that operation.
        ''' </summary>
        Private PingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataNotDownloaedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResetWorkFlowOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateOutcomesStateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetOutcomeASDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckForNewDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegistrantExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadOutcomeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OccupyLaborOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataForRegistrantOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when the Url setter must leave the default-credentials setting alone. Any
        ''' assignment to UseDefaultCredentials through this class sets it, and so does the
        ''' constructor for a non-local endpoint. It is False only after the constructor turned
        ''' credentials on automatically for a localhost endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from the application's settings and decides the initial credentials.
        ''' A settings value that is not an absolute URI makes the Uri constructor inside
        ''' IsLocalFileSystemWebService throw, so construction fails.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url rather than MyBase.Url runs the shadowed setter. Its
            ' localhost test looks at the previous base value first, and when that value is
            ' Nothing the test returns False and only the assignment happens.
            Me.Url = Global.ZenraLia.My.MySettings.Default.ZenraLia_WFlow_workflow
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed property, whose setter sets the flag
                ' to True. The next line therefore has to come after it, to record that the choice
                ' was automatic and may be undone by a later Url change. Example: a localhost
                ' endpoint on port 8080 lands here, while localhost on port 80 takes the Else
                ' branch.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the base class's default credentials stay as they are.
                ' The flag is set so that a later Url change never touches them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that every assignment made through this class can first undo
        ''' automatically enabled credentials. Code that sets Url through a SoapHttpClientProtocol
        ''' reference reaches the base property and skips this logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when all three conditions hold: the current
                ' endpoint is localhost on a port of at least 1024, the credentials were turned on
                ' automatically, and the new value is not such an endpoint. Moving from localhost
                ' port 8080 to a remote host clears them, while moving to localhost port 9090
                ' keeps them. The test reads MyBase.Url before the assignment below replaces it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly instead of the shadowed one, so the flag
                    ' stays False rather than being marked explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any caller assignment, True or False, marks the choice
        ''' as explicit. After that, the Url setter no longer changes the setting.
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
        ''' Each of the twelve events is raised at most once per finished asynchronous call of its
        ''' operation, by the matching private completion handler. It is raised only when at least
        ''' one handler is attached at that moment.
        ''' </summary>
        Public Event PingCompleted As PingCompletedEventHandler
        
        Public Event GetDataNotDownloaedCompleted As GetDataNotDownloaedCompletedEventHandler
        
        Public Event ResetWorkFlowCompleted As ResetWorkFlowCompletedEventHandler
        
        Public Event UpdateOutcomesStateCompleted As UpdateOutcomesStateCompletedEventHandler
        
        Public Event SetOutcomeASDownloadedCompleted As SetOutcomeASDownloadedCompletedEventHandler
        
        Public Event CheckForNewDataCompleted As CheckForNewDataCompletedEventHandler
        
        Public Event RegistrantExistsCompleted As RegistrantExistsCompletedEventHandler
        
        Public Event UploadDataCompleted As UploadDataCompletedEventHandler
        
        Public Event UploadOutcomeCompleted As UploadOutcomeCompletedEventHandler
        
        Public Event OccupyLaborCompleted As OccupyLaborCompletedEventHandler
        
        Public Event GetNewDataCompleted As GetNewDataCompletedEventHandler
        
        Public Event GetDataForRegistrantCompleted As GetDataForRegistrantCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped style: the parameters become child elements of a wrapper
        ''' element named after the operation, and the SOAP action and wrapper namespaces must match
        ''' what the service expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/Ping", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Ping() As Integer
            ' New Object(-1) {} is a zero-length array, because VB takes the upper bound. Invoke
            ' uses the name passed to find this method's SOAP attributes, so it must match the
            ' method's own name. A SOAP fault or transport error makes Invoke throw, so nothing is
            ' returned in those cases.
            Dim results() As Object = Me.Invoke("Ping", New Object(-1) {})
            ' Should results(0) be Nothing, CType yields 0 rather than throwing.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts Ping without a user state, so the completed event cannot tell this call apart
        ''' from other Ping calls started the same way.
        ''' </summary>
        Public Overloads Sub PingAsync()
            Me.PingAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once, and the reply arrives later through the stored delegate and
        ''' PingCompleted. The userState object comes back in the event arguments and is the value
        ''' CancelAsync takes to cancel this call.
        ''' </summary>
        Public Overloads Sub PingAsync(ByVal userState As Object)
            If (Me.PingOperationCompleted Is Nothing) Then
                Me.PingOperationCompleted = AddressOf Me.OnPingOperationCompleted
            End If
            Me.InvokeAsync("Ping", New Object(-1) {}, Me.PingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes Ping, whether the call succeeded, failed or was
        ''' cancelled. Its argument is the InvokeCompletedEventArgs the base class supplies, which
        ''' is why the cast below is expected to succeed.
        ''' </summary>
        Private Sub OnPingOperationCompleted(ByVal arg As Object)
            ' PingCompletedEvent is the backing delegate VB declares for the PingCompleted event.
            ' When nobody is subscribed, the outcome, including any error, is dropped.
            If (Not (Me.PingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failure reaches the subscriber only through the Error value passed here,
                ' because nothing is thrown on the asynchronous path.
                RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AFM, WFAccessCode and PSW and expects a DataSet back. The DataSet is built from
        ''' the response XML on the client side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/GetDataNotDownloaed", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataNotDownloaed(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String) As System.Data.DataSet
            ' The array order must match the method's parameter order, because Invoke pairs each
            ' element with the parameter at the same position.
            Dim results() As Object = Me.Invoke("GetDataNotDownloaed", New Object() {AFM, WFAccessCode, PSW})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataNotDownloaedAsync(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.GetDataNotDownloaedAsync(AFM, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet result is available only from the completed event's arguments, not from this
        ''' Sub.
        ''' </summary>
        Public Overloads Sub GetDataNotDownloaedAsync(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.GetDataNotDownloaedOperationCompleted Is Nothing) Then
                Me.GetDataNotDownloaedOperationCompleted = AddressOf Me.OnGetDataNotDownloaedOperationCompleted
            End If
            Me.InvokeAsync("GetDataNotDownloaed", New Object() {AFM, WFAccessCode, PSW}, Me.GetDataNotDownloaedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataNotDownloaedOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to GetDataNotDownloaedCompleted, the returned DataSet is
            ' discarded.
            If (Not (Me.GetDataNotDownloaedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataNotDownloaedCompleted(Me, New GetDataNotDownloaedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same three arguments as GetDataNotDownloaed, but the reply is cast to String,
        ''' which is Nothing when results(0) is Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/ResetWorkFlow", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResetWorkFlow(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String) As String
            Dim results() As Object = Me.Invoke("ResetWorkFlow", New Object() {AFM, WFAccessCode, PSW})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ResetWorkFlowAsync(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.ResetWorkFlowAsync(AFM, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Calls started before an earlier ResetWorkFlow finishes share the same delegate, and only
        ''' the user state separates their completions.
        ''' </summary>
        Public Overloads Sub ResetWorkFlowAsync(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.ResetWorkFlowOperationCompleted Is Nothing) Then
                Me.ResetWorkFlowOperationCompleted = AddressOf Me.OnResetWorkFlowOperationCompleted
            End If
            Me.InvokeAsync("ResetWorkFlow", New Object() {AFM, WFAccessCode, PSW}, Me.ResetWorkFlowOperationCompleted, userState)
        End Sub
        
        Private Sub OnResetWorkFlowOperationCompleted(ByVal arg As Object)
            ' Same subscriber check as the other handlers: the reply string is lost if
            ' ResetWorkFlowCompleted has no handler.
            If (Not (Me.ResetWorkFlowCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ResetWorkFlowCompleted(Me, New ResetWorkFlowCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet DSOutcomes comes second, between AFM and WFAccessCode, and the Invoke array
        ''' below repeats that order. A DataSet is written into the request as XML carrying its
        ''' schema and its rows.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/UpdateOutcomesState", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateOutcomesState(ByVal AFM As String, ByVal DSOutcomes As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As String
            Dim results() As Object = Me.Invoke("UpdateOutcomesState", New Object() {AFM, DSOutcomes, WFAccessCode, PSW})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateOutcomesStateAsync(ByVal AFM As String, ByVal DSOutcomes As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.UpdateOutcomesStateAsync(AFM, DSOutcomes, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Because DSOutcomes is written into the request when the call is sent, rows added to it
        ''' afterwards are not part of this call.
        ''' </summary>
        Public Overloads Sub UpdateOutcomesStateAsync(ByVal AFM As String, ByVal DSOutcomes As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.UpdateOutcomesStateOperationCompleted Is Nothing) Then
                Me.UpdateOutcomesStateOperationCompleted = AddressOf Me.OnUpdateOutcomesStateOperationCompleted
            End If
            Me.InvokeAsync("UpdateOutcomesState", New Object() {AFM, DSOutcomes, WFAccessCode, PSW}, Me.UpdateOutcomesStateOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateOutcomesStateOperationCompleted(ByVal arg As Object)
            ' The String reply reaches UpdateOutcomesStateCompleted subscribers; with none
            ' attached, the handler does nothing.
            If (Not (Me.UpdateOutcomesStateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateOutcomesStateCompleted(Me, New UpdateOutcomesStateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the only operation that takes an Integer key and no AFM or WFAccessCode, just ID
        ''' and PSW.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/SetOutcomeASDownloaded", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetOutcomeASDownloaded(ByVal ID As Integer, ByVal PSW As String) As String
            ' ID is boxed into the Object array here, so the value sent is the one the variable
            ' held at this moment.
            Dim results() As Object = Me.Invoke("SetOutcomeASDownloaded", New Object() {ID, PSW})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetOutcomeASDownloadedAsync(ByVal ID As Integer, ByVal PSW As String)
            Me.SetOutcomeASDownloadedAsync(ID, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The boxed ID is captured when the array is built, so changing the caller's variable
        ''' afterwards does not affect the pending call.
        ''' </summary>
        Public Overloads Sub SetOutcomeASDownloadedAsync(ByVal ID As Integer, ByVal PSW As String, ByVal userState As Object)
            If (Me.SetOutcomeASDownloadedOperationCompleted Is Nothing) Then
                Me.SetOutcomeASDownloadedOperationCompleted = AddressOf Me.OnSetOutcomeASDownloadedOperationCompleted
            End If
            Me.InvokeAsync("SetOutcomeASDownloaded", New Object() {ID, PSW}, Me.SetOutcomeASDownloadedOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetOutcomeASDownloadedOperationCompleted(ByVal arg As Object)
            ' Raises SetOutcomeASDownloadedCompleted only when a handler is attached, passing the
            ' String reply, any error and the user state.
            If (Not (Me.SetOutcomeASDownloadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetOutcomeASDownloadedCompleted(Me, New SetOutcomeASDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes five arguments in the order AFM, Idlabor, DSData, WFAccessCode, PSW and returns a
        ''' String, whereas GetNewData takes a DataSet of items to check and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/CheckForNewData", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckForNewData(ByVal AFM As String, ByVal Idlabor As Integer, ByVal DSData As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As String
            ' Idlabor is an Integer and is boxed into the array. Its position, second, must match
            ' the parameter list.
            Dim results() As Object = Me.Invoke("CheckForNewData", New Object() {AFM, Idlabor, DSData, WFAccessCode, PSW})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckForNewDataAsync(ByVal AFM As String, ByVal Idlabor As Integer, ByVal DSData As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.CheckForNewDataAsync(AFM, Idlabor, DSData, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same six-argument order applies here, with userState added last and not sent to the
        ''' service.
        ''' </summary>
        Public Overloads Sub CheckForNewDataAsync(ByVal AFM As String, ByVal Idlabor As Integer, ByVal DSData As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.CheckForNewDataOperationCompleted Is Nothing) Then
                Me.CheckForNewDataOperationCompleted = AddressOf Me.OnCheckForNewDataOperationCompleted
            End If
            Me.InvokeAsync("CheckForNewData", New Object() {AFM, Idlabor, DSData, WFAccessCode, PSW}, Me.CheckForNewDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckForNewDataOperationCompleted(ByVal arg As Object)
            ' The String outcome of CheckForNewData goes to subscribers only.
            If (Not (Me.CheckForNewDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckForNewDataCompleted(Me, New CheckForNewDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ClientPSW and PSW are sent as separate parameters, alongside Code and WFAccessCode. The
        ''' answer is a DataSet rather than a Boolean, so the result is whatever tables the service
        ''' returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/RegistrantExists", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegistrantExists(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String) As System.Data.DataSet
            ' All five arguments are Strings, so swapping two of them compiles and silently sends
            ' the wrong values.
            Dim results() As Object = Me.Invoke("RegistrantExists", New Object() {AFM, Code, ClientPSW, WFAccessCode, PSW})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub RegistrantExistsAsync(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.RegistrantExistsAsync(AFM, Code, ClientPSW, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares one delegate for every outstanding RegistrantExists call, and each completion is
        ''' matched by its user state.
        ''' </summary>
        Public Overloads Sub RegistrantExistsAsync(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.RegistrantExistsOperationCompleted Is Nothing) Then
                Me.RegistrantExistsOperationCompleted = AddressOf Me.OnRegistrantExistsOperationCompleted
            End If
            Me.InvokeAsync("RegistrantExists", New Object() {AFM, Code, ClientPSW, WFAccessCode, PSW}, Me.RegistrantExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegistrantExistsOperationCompleted(ByVal arg As Object)
            ' Subscribers read the DataSet from the event arguments, and an error there means no
            ' usable result.
            If (Not (Me.RegistrantExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegistrantExistsCompleted(Me, New RegistrantExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a DataSet first and returns a DataSet. Together with Ping and
        ''' SetOutcomeASDownloaded, it is one of only three operations without an AFM argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/UploadData", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadData(ByVal Data As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As System.Data.DataSet
            ' The reply DataSet is a new object built from the response, separate from the Data
            ' argument passed in.
            Dim results() As Object = Me.Invoke("UploadData", New Object() {Data, WFAccessCode, PSW})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub UploadDataAsync(ByVal Data As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.UploadDataAsync(Data, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The result DataSet is delivered through UploadDataCompleted once the upload finishes.
        ''' </summary>
        Public Overloads Sub UploadDataAsync(ByVal Data As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.UploadDataOperationCompleted Is Nothing) Then
                Me.UploadDataOperationCompleted = AddressOf Me.OnUploadDataOperationCompleted
            End If
            Me.InvokeAsync("UploadData", New Object() {Data, WFAccessCode, PSW}, Me.UploadDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadDataOperationCompleted(ByVal arg As Object)
            ' If UploadDataCompleted has no handler, both the returned DataSet and any upload
            ' error are dropped.
            If (Not (Me.UploadDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadDataCompleted(Me, New UploadDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same parameter shape as CheckForNewData (AFM, IdLabor, a DataSet, WFAccessCode,
        ''' PSW) but returns a DataSet instead of a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/UploadOutcome", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadOutcome(ByVal AFM As String, ByVal IdLabor As Integer, ByVal OutcomeData As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As System.Data.DataSet
            ' The Object array keeps IdLabor second and OutcomeData third, matching the declared
            ' parameter order.
            Dim results() As Object = Me.Invoke("UploadOutcome", New Object() {AFM, IdLabor, OutcomeData, WFAccessCode, PSW})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub UploadOutcomeAsync(ByVal AFM As String, ByVal IdLabor As Integer, ByVal OutcomeData As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.UploadOutcomeAsync(AFM, IdLabor, OutcomeData, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of UploadOutcome; userState identifies the call in
        ''' UploadOutcomeCompleted and in CancelAsync.
        ''' </summary>
        Public Overloads Sub UploadOutcomeAsync(ByVal AFM As String, ByVal IdLabor As Integer, ByVal OutcomeData As System.Data.DataSet, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.UploadOutcomeOperationCompleted Is Nothing) Then
                Me.UploadOutcomeOperationCompleted = AddressOf Me.OnUploadOutcomeOperationCompleted
            End If
            Me.InvokeAsync("UploadOutcome", New Object() {AFM, IdLabor, OutcomeData, WFAccessCode, PSW}, Me.UploadOutcomeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadOutcomeOperationCompleted(ByVal arg As Object)
            ' Forwards results, error, cancelled flag and user state to UploadOutcomeCompleted
            ' subscribers.
            If (Not (Me.UploadOutcomeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadOutcomeCompleted(Me, New UploadOutcomeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same five string parameters, in the same order, as RegistrantExists and
        ''' GetDataForRegistrant, but returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/OccupyLabor", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OccupyLabor(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String) As String
            ' The argument order AFM, Code, ClientPSW, WFAccessCode, PSW must match the
            ' declaration, because no names travel with the array.
            Dim results() As Object = Me.Invoke("OccupyLabor", New Object() {AFM, Code, ClientPSW, WFAccessCode, PSW})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub OccupyLaborAsync(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.OccupyLaborAsync(AFM, Code, ClientPSW, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion comes through OccupyLaborCompleted; without the user state, overlapping calls
        ''' cannot be told apart.
        ''' </summary>
        Public Overloads Sub OccupyLaborAsync(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.OccupyLaborOperationCompleted Is Nothing) Then
                Me.OccupyLaborOperationCompleted = AddressOf Me.OnOccupyLaborOperationCompleted
            End If
            Me.InvokeAsync("OccupyLabor", New Object() {AFM, Code, ClientPSW, WFAccessCode, PSW}, Me.OccupyLaborOperationCompleted, userState)
        End Sub
        
        Private Sub OnOccupyLaborOperationCompleted(ByVal arg As Object)
            ' The String reply goes only to subscribers attached when the call finishes.
            If (Not (Me.OccupyLaborCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OccupyLaborCompleted(Me, New OccupyLaborCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet comes first here, as in UploadData, with AFM and the Integer Idlabor after
        ''' it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/GetNewData", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewData(ByVal DSItemsToCheck As System.Data.DataSet, ByVal AFM As String, ByVal Idlabor As Integer, ByVal WFAccessCode As String, ByVal PSW As String) As System.Data.DataSet
            ' The Invoke array mirrors that order: DSItemsToCheck, AFM, Idlabor, WFAccessCode,
            ' PSW.
            Dim results() As Object = Me.Invoke("GetNewData", New Object() {DSItemsToCheck, AFM, Idlabor, WFAccessCode, PSW})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetNewDataAsync(ByVal DSItemsToCheck As System.Data.DataSet, ByVal AFM As String, ByVal Idlabor As Integer, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.GetNewDataAsync(DSItemsToCheck, AFM, Idlabor, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned DataSet is delivered through GetNewDataCompleted, together with the user
        ''' state given here.
        ''' </summary>
        Public Overloads Sub GetNewDataAsync(ByVal DSItemsToCheck As System.Data.DataSet, ByVal AFM As String, ByVal Idlabor As Integer, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.GetNewDataOperationCompleted Is Nothing) Then
                Me.GetNewDataOperationCompleted = AddressOf Me.OnGetNewDataOperationCompleted
            End If
            Me.InvokeAsync("GetNewData", New Object() {DSItemsToCheck, AFM, Idlabor, WFAccessCode, PSW}, Me.GetNewDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNewDataOperationCompleted(ByVal arg As Object)
            ' Raises GetNewDataCompleted only if it has a handler; otherwise the result and any
            ' error are ignored.
            If (Not (Me.GetNewDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewDataCompleted(Me, New GetNewDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same five strings as RegistrantExists and OccupyLabor, and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service-host.example/GetDataForRegistrant", RequestNamespace:="http://www.service-host.example/", ResponseNamespace:="http://www.service-host.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataForRegistrant(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String) As System.Data.DataSet
            ' Casts the first response element to DataSet; a Nothing result stays Nothing.
            Dim results() As Object = Me.Invoke("GetDataForRegistrant", New Object() {AFM, Code, ClientPSW, WFAccessCode, PSW})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataForRegistrantAsync(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String)
            Me.GetDataForRegistrantAsync(AFM, Code, ClientPSW, WFAccessCode, PSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form whose DataSet result arrives through GetDataForRegistrantCompleted.
        ''' </summary>
        Public Overloads Sub GetDataForRegistrantAsync(ByVal AFM As String, ByVal Code As String, ByVal ClientPSW As String, ByVal WFAccessCode As String, ByVal PSW As String, ByVal userState As Object)
            If (Me.GetDataForRegistrantOperationCompleted Is Nothing) Then
                Me.GetDataForRegistrantOperationCompleted = AddressOf Me.OnGetDataForRegistrantOperationCompleted
            End If
            Me.InvokeAsync("GetDataForRegistrant", New Object() {AFM, Code, ClientPSW, WFAccessCode, PSW}, Me.GetDataForRegistrantOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataForRegistrantOperationCompleted(ByVal arg As Object)
            ' Like every handler here, does nothing unless GetDataForRegistrantCompleted has a
            ' subscriber.
            If (Not (Me.GetDataForRegistrantCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataForRegistrantCompleted(Me, New GetDataForRegistrantCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with this userState. If that call
        ''' has not yet finished, its completed event is raised with Cancelled set. Shadows only
        ''' re-exposes the base method unchanged.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing yields False without building a Uri.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes the Uri constructor throw
            ' UriFormatException, which propagates to the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is either the explicit port or the scheme's default, so a localhost http URL
            ' without a port gets 80 and fails the test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
