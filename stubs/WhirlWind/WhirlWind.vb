' Stand-in for the WhirlWind web service, which can't be had here: a small SOAP 1.1 server on
' HttpListener that answers the four operations CoreLADS calls (Login, GetRequestObject,
' ProcessRequest and CheckFunctionality), reading and writing CoreLADS's own WW_Webservice types
' with XmlSerializer. Its settings are in its App.config; its files are under DataFolder.

Module WhirlWind

    ''' <summary>
    ''' Main serves one request at a time in an endless loop, handing the SOAP body's first element
    ''' to Answer, which picks the operation by its local name and wraps the serialized result in a
    ''' &lt;Name&gt;Response element; any exception becomes a SOAP fault with status 500. Login
    ''' stores each valid key in validKeys, which lasts only as long as the process, so
    ''' ProcessRequest accepts a token only after a Login in the same run. File work goes through
    ''' DataPath under DataFolder: ReceiveXMLFile writes to received/&lt;type&gt;,
    ''' CreateDownloadList moves waiting files from outbox/&lt;purpose&gt; into listed and reports
    ''' them, and DownloadFile returns only files already in listed, so a file must be listed before
    ''' it can be downloaded.
    ''' </summary>
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const ServiceNamespace As String = "http://www.whirlwind-service.example/whirlwind"

    ''' <summary>The keys of the tokens this service issued as valid.</summary>
    Private ReadOnly validKeys As New HashSet(Of String)

    Private Function Setting(ByVal key As String) As String
        Return Configuration.ConfigurationManager.AppSettings(key)
    End Function

    Private Function DataPath(ByVal ParamArray parts() As String) As String
        Dim folder = Path.Combine({Setting("DataFolder")}.Concat(parts).ToArray())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Sub Main()
        Dim url = Setting("Url")
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add(url.Substring(0, url.LastIndexOf("/"c) + 1))
        listener.Start()
        Console.WriteLine("WhirlWind stand-in listening on " & url)
        Do
            Dim context = listener.GetContext()
            Dim reply As String
            Try
                Dim message As New XmlDocument()
                message.Load(context.Request.InputStream)
                Dim namespaces As New XmlNamespaceManager(message.NameTable)
                namespaces.AddNamespace("soap", SoapNamespace)
                reply = Envelope(Answer(CType(message.SelectSingleNode("/soap:Envelope/soap:Body/*", namespaces), XmlElement)))
            Catch ex As Exception
                context.Response.StatusCode = 500
                reply = Envelope("<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>")
            End Try
            context.Response.ContentType = "text/xml; charset=utf-8"
            Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Envelope(ByVal body As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" & body & "</soap:Body></soap:Envelope>"
    End Function

    ''' <summary>Runs the operation the body's element names, and returns its response element.</summary>
    Private Function Answer(ByVal call_ As XmlElement) As String
        Dim result As Object
        Select Case call_.LocalName
            Case "Login"
                result = Login(Argument(call_, "UserName").InnerText, Argument(call_, "Password").InnerText, CInt(Argument(call_, "AuthorityID").InnerText))
            Case "GetRequestObject"
                result = New Request With {.ReceiveXMLFile = New ReceiveXMLFile(), .CreateDownloadList = New CreateDownloadList()}
            Case "ProcessRequest"
                result = ProcessRequest(Read(Of Token)(Argument(call_, "token")), Read(Of Request)(Argument(call_, "Request")))
            Case "CheckFunctionality"
                result = CInt(Argument(call_, "UserID").InnerText) = CInt(Setting("UserID")) AndAlso CBool(Setting("CanUnpack"))
            Case Else
                Throw New NotSupportedException("Unknown operation " & call_.LocalName)
        End Select

        Dim text As New StringWriter()
        Using writer = XmlWriter.Create(text, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            Call New XmlSerializer(result.GetType(), New XmlRootAttribute(call_.LocalName & "Result") With {.Namespace = ServiceNamespace}).Serialize(writer, result)
        End Using
        Return "<" & call_.LocalName & "Response xmlns=""" & ServiceNamespace & """>" & text.ToString() & "</" & call_.LocalName & "Response>"
    End Function

    Private Function Argument(ByVal call_ As XmlElement, ByVal name As String) As XmlElement
        Return call_.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(e) e.LocalName = name)
    End Function

    Private Function Read(Of T)(ByVal element As XmlElement) As T
        If element Is Nothing Then Return Nothing
        Return CType(New XmlSerializer(GetType(T), New XmlRootAttribute(element.LocalName) With {.Namespace = ServiceNamespace}).Deserialize(New XmlNodeReader(element)), T)
    End Function

    Private Function Login(ByVal userName As String, ByVal password As String, ByVal authorityID As Integer) As Token
        Dim token As New Token With {.Created = Now}
        If userName <> Setting("UserName") OrElse password <> Setting("Password") Then
            token.Message = "Unknown user name or wrong password"
        ElseIf authorityID <> CInt(Setting("AuthorityID")) Then
            token.Message = "The user does not belong to authority " & authorityID
        Else
            token.Valid = True
            token.key = Guid.NewGuid().ToString("N")
            token.UserID = CInt(Setting("UserID"))
            token.Message = "Logged in"
            validKeys.Add(token.key)
        End If
        Return token
    End Function

    Private Function ProcessRequest(ByVal token As Token, ByVal request As Request) As Response
        Dim response As New Response()
        If token Is Nothing OrElse token.key Is Nothing OrElse Not validKeys.Contains(token.key) Then
            response.LastError = "The token was not issued as valid by this service"
            Return response
        End If

        Select Case request.RequestType
            Case CoreLADS.WW_Webservice.Type.ReceiveXMLFile
                File.WriteAllBytes(Path.Combine(DataPath("received", request.ReceiveXMLFile.FileType.ToString()), Path.GetFileName(request.FileName)), If(request.ObjFile, New Byte() {}))
                response.Result = True

            Case CoreLADS.WW_Webservice.Type.CreateDownloadList
                ' Each waiting file is listed once: it moves from outbox/<type>/ to listed/.
                Dim purpose = request.CreateDownloadList.Type.ToString()
                Dim list As New DataSet("DownloadList")
                Dim table = list.Tables.Add("File")
                For Each column In {"filename", "Filesize", "CreatedDate", "Purpose"}
                    table.Columns.Add(column)
                Next
                Dim listed = DataPath("listed")
                For Each waiting In New DirectoryInfo(DataPath("outbox", purpose)).GetFiles()
                    Dim listedPath = Path.Combine(listed, waiting.Name)
                    If Not File.Exists(listedPath) Then
                        table.Rows.Add(waiting.Name, waiting.Length, waiting.LastWriteTime.ToString("s"), purpose)
                        waiting.MoveTo(listedPath)
                    End If
                Next
                response.ObjFile = Text.Encoding.UTF8.GetBytes(list.GetXml())
                response.DownLoadfileName = purpose & "_" & Guid.NewGuid().ToString("N") & ".xml"
                response.Result = True

            Case CoreLADS.WW_Webservice.Type.DownloadFile
                Dim listedPath = Path.Combine(DataPath("listed"), Path.GetFileName(request.FileName))
                If File.Exists(listedPath) Then
                    response.ObjFile = File.ReadAllBytes(listedPath)
                    response.Result = True
                Else
                    response.LastError = "No file " & request.FileName & " has been listed for download"
                End If
        End Select
        Return response
    End Function

End Module
