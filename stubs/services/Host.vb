' Serves the stand-ins for the vendor's web services (webtime, regist, upd, logerr, workflow) over
' SOAP 1.1 (document/literal, wrapped), as the program's generated proxies speak it, on
' http://localhost:<port>/<service>.asmx. Mono's own ASP.NET host (xsp4) does not start on this
' machine, so this small host takes its place.

Module Host
    Const Soap As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Sub Main(ByVal Args() As String)
        Dim Listener As New HttpListener()
        Listener.Prefixes.Add("http://localhost:" & If(Args.Length > 0, Args(0), "2120") & "/")
        Listener.Start()
        While True
            Dim Context As HttpListenerContext = Listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(Context))
        End While
    End Sub

    Private Sub Answer(ByVal Context As HttpListenerContext)
        Dim Status As Integer = 200
        Dim Body As String
        Try
            Dim Service As Type = GetType(Host).Assembly.GetType(IO.Path.GetFileNameWithoutExtension(Context.Request.Url.AbsolutePath), True, True)
            Dim Ns As String = CType(Attribute.GetCustomAttribute(Service, GetType(Web.Services.WebServiceAttribute)), Web.Services.WebServiceAttribute).Namespace
            ' A GET returns only the service's class name as plain text, whereas ASP.NET answers a
            ' GET on an .asmx with an HTML help page describing the service.
            If Context.Request.HttpMethod <> "POST" Then
                Body = Service.Name
            Else
                Dim Request As New XmlDocument()
                Request.Load(Context.Request.InputStream)
                Dim Call_ As XmlElement = CType(Request.GetElementsByTagName("Body", Soap)(0), XmlElement).ChildNodes.OfType(Of XmlElement).First()
                ' The method is picked by the local name of the Body's first element, not by the
                ' SOAPAction header that ASP.NET routes on by default. A name with no matching
                ' public method gives Nothing here, and so the request ends in a SOAP fault.
                Dim Method As MethodInfo = Service.GetMethod(Call_.LocalName)
                Dim Values As New List(Of Object)
                For Each P As ParameterInfo In Method.GetParameters()
                    Values.Add(FromXml(Call_.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(E) E.LocalName = P.Name), P.ParameterType))
                Next
                Dim Result As Object = Method.Invoke(Activator.CreateInstance(Service), Values.ToArray())
                Body = Envelope(Sub(W)
                                    W.WriteStartElement(Method.Name & "Response", Ns)
                                    If Method.ReturnType IsNot GetType(Void) Then
                                        W.WriteStartElement(Method.Name & "Result", Ns)
                                        ToXml(W, Result)
                                        W.WriteEndElement()
                                    End If
                                    W.WriteEndElement()
                                End Sub)
            End If
        Catch ex As Exception
            Status = 500
            Dim Reason As Exception = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
            Body = Envelope(Sub(W)
                                W.WriteStartElement("soap", "Fault", Soap)
                                W.WriteElementString("faultcode", "soap:Server")
                                W.WriteElementString("faultstring", Reason.Message)
                                W.WriteEndElement()
                            End Sub)
        End Try
        Dim Bytes() As Byte = Text.Encoding.UTF8.GetBytes(Body)
        Context.Response.StatusCode = Status
        Context.Response.ContentType = "text/xml; charset=utf-8"
        Context.Response.ContentLength64 = Bytes.Length
        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Context.Response.Close()
    End Sub

    Private Function Envelope(ByVal Content As Action(Of XmlWriter)) As String
        Dim Output As New IO.StringWriter()
        Using W As XmlWriter = XmlWriter.Create(Output, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            W.WriteStartElement("soap", "Envelope", Soap)
            W.WriteStartElement("soap", "Body", Soap)
            Content(W)
            W.WriteEndElement()
            W.WriteEndElement()
        End Using
        Return Output.ToString()
    End Function

    Private Function FromXml(ByVal Element As XmlElement, ByVal Wanted As Type) As Object
        If Element Is Nothing Then Return If(Wanted.IsValueType, Activator.CreateInstance(Wanted), Nothing)
        If Wanted Is GetType(DataSet) Then
            Dim DS As New DataSet()
            Dim Schema As XmlNode = Element.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(E) E.LocalName = "schema")
            Dim Diffgram As XmlNode = Element.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(E) E.LocalName = "diffgram")
            If Schema IsNot Nothing Then DS.ReadXmlSchema(New XmlNodeReader(Schema))
            If Diffgram IsNot Nothing Then DS.ReadXml(New XmlNodeReader(Diffgram), XmlReadMode.DiffGram)
            Return DS
        End If
        If Wanted Is GetType(Boolean) Then Return XmlConvert.ToBoolean(Element.InnerText)
        Return Convert.ChangeType(Element.InnerText, Wanted, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub ToXml(ByVal W As XmlWriter, ByVal Value As Object)
        If TypeOf Value Is DataSet Then
            Dim DS As DataSet = CType(Value, DataSet)
            DS.WriteXmlSchema(W)
            DS.WriteXml(W, XmlWriteMode.DiffGram)
        ElseIf TypeOf Value Is Boolean Then
            W.WriteString(XmlConvert.ToString(CBool(Value)))
        ElseIf Value IsNot Nothing Then
            W.WriteString(Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture))
        End If
    End Sub
End Module
