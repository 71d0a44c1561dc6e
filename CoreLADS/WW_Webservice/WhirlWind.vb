' Wraps a remote SOAP service as a .NET client: every public operation either calls the base
' Invoke synchronously and casts the first returned value, or calls InvokeAsync and later raises a
' matching Completed event from a private callback. Login returns the Token type that
' ProcessRequest, GetRequestObject, GetFileListObject, GetObjectSchema and GetTransformation take
' as an argument. The endpoint URL comes from application settings. The Url and
' UseDefaultCredentials properties share a private flag, so default network credentials are
' switched on automatically for a localhost endpoint on a high port and switched off again when
' the URL moves elsewhere, unless the caller set them.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WW_Webservice
    
    ''' <summary>
    ''' The binding name and namespace tie the class to the service's SOAP binding.
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory "code"
    ''' keeps the designer from opening the class as a component surface. Because the class inherits
    ''' SoapHttpClientProtocol, timeouts, proxies, cookies and credentials are configured through
    ''' inherited members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WhirlWindSoap", [Namespace]:="http://www.whirlwind-service.example/whirlwind")>  _
    Public Class WhirlWind
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field caches the SendOrPostCallback for one operation. The
        ''' longer Async overload creates it on first use, so one delegate per operation is reused
        ''' for every later call on this instance.
        ''' </summary>
        Private ProcessRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRequestObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileListObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetObjectSchemaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTransformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAuthorityObjectTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAppIDGivenBackOfficeIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAppTypeGivenBackOfficeIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAppIDGivenSubmissionIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetObjectTypeInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for LoginAsync; like the others, it stays Nothing until the first
        ''' asynchronous login.
        ''' </summary>
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckFunctionalityOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False means the constructor turned UseDefaultCredentials on only because the endpoint
        ''' was local, so the Url setter may turn it off again. True means the caller set it through
        ''' the property, or the endpoint was not local at construction; in that case the Url setter
        ''' leaves credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Runs the base protocol constructor before any property here is touched, so the base
            ' Url and UseDefaultCredentials hold their initial values when the next lines run.
            MyBase.New
            ' Assigning through the shadowed Url runs the setter below, so the configured address
            ' passes through the same credential rule as any later change.
            Me.Url = My.MySettings.Default.CoreLADS_WW_Webservice_WhirlWind
            ' Example: a settings value with host localhost and port 8080 is local, so default
            ' credentials are enabled. The same host on port 80, or any other host, takes the Else
            ' branch. A relative or malformed value makes the System.Uri parse inside the check
            ' throw UriFormatException from this constructor.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting through the shadowed property also sets the flag to True as a side
                ' effect.
                Me.UseDefaultCredentials = true
                ' Must follow the previous line because it resets the flag that the property
                ' setter just raised. This marks the credentials as automatic, so a later move to
                ' a non-local Url switches them back off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, UseDefaultCredentials keeps its base default and is
                ' marked explicit, so later Url changes never alter it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared Shadows, not Overrides, so this logic runs only when the object is used through
        ''' a WhirlWind-typed reference. Code that holds it as SoapHttpClientProtocol or
        ''' WebClientProtocol reaches the base Url directly and skips the credential adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current base URL is local, the credentials
                ' were set automatically, and the new value is not local. Example: moving from
                ' localhost port 8080 to a remote host turns default credentials off. Moving from
                ' localhost port 8080 to localhost port 9090 keeps them. If the caller had set
                ' UseDefaultCredentials itself, nothing changes. The check reads MyBase.Url before
                ' it is overwritten, so these lines must stay in this order.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark the setting as explicit and stop future
                    ' adjustments.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored after the credential decision. No check is made in the
                ' other direction, so moving from a remote host to localhost never turns default
                ' credentials on.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment through this class records that the
        ''' caller chose the credentials explicitly.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Only the constructor ever sets the flag back to False. From here on, the Url
                ' setter leaves this value alone for the rest of the object's life.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ProcessRequestCompleted As ProcessRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRequestObjectCompleted As GetRequestObjectCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFileListObjectCompleted As GetFileListObjectCompletedEventHandler
        
        '''<remarks/>
        Public Event GetObjectSchemaCompleted As GetObjectSchemaCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTransformationCompleted As GetTransformationCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAuthorityObjectTypeCompleted As GetAuthorityObjectTypeCompletedEventHandler
        
        '''<remarks/>
        Public Event getAppIDGivenBackOfficeIDCompleted As getAppIDGivenBackOfficeIDCompletedEventHandler
        
        '''<remarks/>
        Public Event getAppTypeGivenBackOfficeIDCompleted As getAppTypeGivenBackOfficeIDCompletedEventHandler
        
        '''<remarks/>
        Public Event getAppIDGivenSubmissionIDCompleted As getAppIDGivenSubmissionIDCompletedEventHandler
        
        '''<remarks/>
        Public Event GetObjectTypeInfoCompleted As GetObjectTypeInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckFunctionalityCompleted As CheckFunctionalityCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/ProcessRequest", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessRequest(ByVal token As Token, ByVal Request As Request) As Response
            ' Invoke finds the method metadata by the name string, which must stay identical to
            ' this method's name. It serializes the array elements in order as the wrapped Literal
            ' SOAP body and returns the deserialized values with the return value first. A SOAP
            ' fault surfaces as SoapException, and an HTTP failure as WebException, thrown to the
            ' caller.
            Dim results() As Object = Me.Invoke("ProcessRequest", New Object() {token, Request})
            ' results(0) is the return value. Every operation in this class reads only that
            ' element, since none has ByRef parameters.
            Return CType(results(0),Response)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ProcessRequestAsync(ByVal token As Token, ByVal Request As Request)
            ' Passing Nothing as userState means handlers receive Nothing in UserState. A caller
            ' with several outstanding ProcessRequest calls should use the three-argument overload
            ' to tell them apart.
            Me.ProcessRequestAsync(token, Request, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ProcessRequestAsync(ByVal token As Token, ByVal Request As Request, ByVal userState As Object)
            If (Me.ProcessRequestOperationCompleted Is Nothing) Then
                Me.ProcessRequestOperationCompleted = AddressOf Me.OnProcessRequestOperationCompleted
            End If
            ' Returns at once while the base class runs the request in the background. It later
            ' posts the cached callback through the synchronization context captured for this
            ' call, so a caller on a UI thread gets the Completed event back on that thread.
            ' CancelAsync takes this same userState to cancel the call.
            Me.InvokeAsync("ProcessRequest", New Object() {token, Request}, Me.ProcessRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs produced by the base class, whether the call
        ''' succeeded, failed or was cancelled. Errors are passed along in the event arguments and
        ''' are not thrown here.
        ''' </summary>
        Private Sub OnProcessRequestOperationCompleted(ByVal arg As Object)
            ' ProcessRequestCompletedEvent is the hidden backing field that Visual Basic creates
            ' for the event. When no handler is attached, it is Nothing and the result is dropped
            ' without building event arguments.
            If (Not (Me.ProcessRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed unchanged to the typed args
                ' class for the handler to read. The sender is this proxy instance.
                RaiseEvent ProcessRequestCompleted(Me, New ProcessRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/GetRequestObject", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRequestObject(ByVal token As Token) As Request
            ' Takes only the token. The returned Request is the same type that ProcessRequest and
            ' GetTransformation accept as their second argument.
            Dim results() As Object = Me.Invoke("GetRequestObject", New Object() {token})
            Return CType(results(0),Request)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRequestObjectAsync(ByVal token As Token)
            Me.GetRequestObjectAsync(token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRequestObjectAsync(ByVal token As Token, ByVal userState As Object)
            If (Me.GetRequestObjectOperationCompleted Is Nothing) Then
                Me.GetRequestObjectOperationCompleted = AddressOf Me.OnGetRequestObjectOperationCompleted
            End If
            Me.InvokeAsync("GetRequestObject", New Object() {token}, Me.GetRequestObjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRequestObjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRequestObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRequestObjectCompleted(Me, New GetRequestObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/GetFileListObject", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileListObject(ByVal token As Token) As FileList
            ' Same shape as GetRequestObject: one token goes in, and results(0) is cast to
            ' FileList.
            Dim results() As Object = Me.Invoke("GetFileListObject", New Object() {token})
            Return CType(results(0),FileList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFileListObjectAsync(ByVal token As Token)
            Me.GetFileListObjectAsync(token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFileListObjectAsync(ByVal token As Token, ByVal userState As Object)
            If (Me.GetFileListObjectOperationCompleted Is Nothing) Then
                Me.GetFileListObjectOperationCompleted = AddressOf Me.OnGetFileListObjectOperationCompleted
            End If
            Me.InvokeAsync("GetFileListObject", New Object() {token}, Me.GetFileListObjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileListObjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileListObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileListObjectCompleted(Me, New GetFileListObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/GetObjectSchema", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetObjectSchema(ByVal ObjectType As Integer, ByVal token As Token) As String
            ' ObjectType comes before token here, unlike the other token-taking operations. The
            ' array order must keep matching the parameter order, because Invoke maps elements to
            ' parameters by position.
            Dim results() As Object = Me.Invoke("GetObjectSchema", New Object() {ObjectType, token})
            ' The schema comes back as a String rather than a typed object, so any parsing is left
            ' to the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetObjectSchemaAsync(ByVal ObjectType As Integer, ByVal token As Token)
            Me.GetObjectSchemaAsync(ObjectType, token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetObjectSchemaAsync(ByVal ObjectType As Integer, ByVal token As Token, ByVal userState As Object)
            If (Me.GetObjectSchemaOperationCompleted Is Nothing) Then
                Me.GetObjectSchemaOperationCompleted = AddressOf Me.OnGetObjectSchemaOperationCompleted
            End If
            Me.InvokeAsync("GetObjectSchema", New Object() {ObjectType, token}, Me.GetObjectSchemaOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetObjectSchemaOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetObjectSchemaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetObjectSchemaCompleted(Me, New GetObjectSchemaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/GetTransformation", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTransformation(ByVal token As Token, ByVal request As Request) As Response
            ' Takes the same token and Request pair as ProcessRequest and returns a Response, but
            ' calls the separate GetTransformation operation.
            Dim results() As Object = Me.Invoke("GetTransformation", New Object() {token, request})
            Return CType(results(0),Response)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTransformationAsync(ByVal token As Token, ByVal request As Request)
            Me.GetTransformationAsync(token, request, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTransformationAsync(ByVal token As Token, ByVal request As Request, ByVal userState As Object)
            If (Me.GetTransformationOperationCompleted Is Nothing) Then
                Me.GetTransformationOperationCompleted = AddressOf Me.OnGetTransformationOperationCompleted
            End If
            Me.InvokeAsync("GetTransformation", New Object() {token, request}, Me.GetTransformationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTransformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTransformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTransformationCompleted(Me, New GetTransformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/GetAuthorityObjectType", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAuthorityObjectType(ByVal _authId As Integer) As Integer
            ' Needs no token; the Integer result is unboxed from results(0).
            Dim results() As Object = Me.Invoke("GetAuthorityObjectType", New Object() {_authId})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAuthorityObjectTypeAsync(ByVal _authId As Integer)
            Me.GetAuthorityObjectTypeAsync(_authId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAuthorityObjectTypeAsync(ByVal _authId As Integer, ByVal userState As Object)
            If (Me.GetAuthorityObjectTypeOperationCompleted Is Nothing) Then
                Me.GetAuthorityObjectTypeOperationCompleted = AddressOf Me.OnGetAuthorityObjectTypeOperationCompleted
            End If
            Me.InvokeAsync("GetAuthorityObjectType", New Object() {_authId}, Me.GetAuthorityObjectTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAuthorityObjectTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAuthorityObjectTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAuthorityObjectTypeCompleted(Me, New GetAuthorityObjectTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/getAppIDGivenBackOfficeID", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAppIDGivenBackOfficeID(ByVal BackOfficeID As String, ByVal AuthorityID As Integer) As Integer
            ' BackOfficeID is sent as a string and AuthorityID as an integer, in that order. This
            ' method checks none of its arguments before sending them.
            Dim results() As Object = Me.Invoke("getAppIDGivenBackOfficeID", New Object() {BackOfficeID, AuthorityID})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAppIDGivenBackOfficeIDAsync(ByVal BackOfficeID As String, ByVal AuthorityID As Integer)
            Me.getAppIDGivenBackOfficeIDAsync(BackOfficeID, AuthorityID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAppIDGivenBackOfficeIDAsync(ByVal BackOfficeID As String, ByVal AuthorityID As Integer, ByVal userState As Object)
            If (Me.getAppIDGivenBackOfficeIDOperationCompleted Is Nothing) Then
                Me.getAppIDGivenBackOfficeIDOperationCompleted = AddressOf Me.OngetAppIDGivenBackOfficeIDOperationCompleted
            End If
            Me.InvokeAsync("getAppIDGivenBackOfficeID", New Object() {BackOfficeID, AuthorityID}, Me.getAppIDGivenBackOfficeIDOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAppIDGivenBackOfficeIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAppIDGivenBackOfficeIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAppIDGivenBackOfficeIDCompleted(Me, New getAppIDGivenBackOfficeIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/getAppTypeGivenBackOfficeID", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAppTypeGivenBackOfficeID(ByVal BackOfficeID As String, ByVal AuthorityID As Integer) As Integer
            ' Takes the same two arguments as getAppIDGivenBackOfficeID but calls a distinct
            ' operation, so each name string must stay paired with its own method.
            Dim results() As Object = Me.Invoke("getAppTypeGivenBackOfficeID", New Object() {BackOfficeID, AuthorityID})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAppTypeGivenBackOfficeIDAsync(ByVal BackOfficeID As String, ByVal AuthorityID As Integer)
            Me.getAppTypeGivenBackOfficeIDAsync(BackOfficeID, AuthorityID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAppTypeGivenBackOfficeIDAsync(ByVal BackOfficeID As String, ByVal AuthorityID As Integer, ByVal userState As Object)
            If (Me.getAppTypeGivenBackOfficeIDOperationCompleted Is Nothing) Then
                Me.getAppTypeGivenBackOfficeIDOperationCompleted = AddressOf Me.OngetAppTypeGivenBackOfficeIDOperationCompleted
            End If
            Me.InvokeAsync("getAppTypeGivenBackOfficeID", New Object() {BackOfficeID, AuthorityID}, Me.getAppTypeGivenBackOfficeIDOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAppTypeGivenBackOfficeIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAppTypeGivenBackOfficeIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAppTypeGivenBackOfficeIDCompleted(Me, New getAppTypeGivenBackOfficeIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/getAppIDGivenSubmissionID", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAppIDGivenSubmissionID(ByVal Submissionid As String) As Integer
            ' Sends only the submission ID string, with no authority or token argument, and
            ' returns an Integer.
            Dim results() As Object = Me.Invoke("getAppIDGivenSubmissionID", New Object() {Submissionid})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAppIDGivenSubmissionIDAsync(ByVal Submissionid As String)
            Me.getAppIDGivenSubmissionIDAsync(Submissionid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAppIDGivenSubmissionIDAsync(ByVal Submissionid As String, ByVal userState As Object)
            If (Me.getAppIDGivenSubmissionIDOperationCompleted Is Nothing) Then
                Me.getAppIDGivenSubmissionIDOperationCompleted = AddressOf Me.OngetAppIDGivenSubmissionIDOperationCompleted
            End If
            Me.InvokeAsync("getAppIDGivenSubmissionID", New Object() {Submissionid}, Me.getAppIDGivenSubmissionIDOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAppIDGivenSubmissionIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAppIDGivenSubmissionIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAppIDGivenSubmissionIDCompleted(Me, New getAppIDGivenSubmissionIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/GetObjectTypeInfo", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetObjectTypeInfo(ByVal _ObjectType As Integer, ByVal _item As String) As String
            ' Both arguments go to the service as given, and the result comes back as a plain
            ' String.
            Dim results() As Object = Me.Invoke("GetObjectTypeInfo", New Object() {_ObjectType, _item})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetObjectTypeInfoAsync(ByVal _ObjectType As Integer, ByVal _item As String)
            Me.GetObjectTypeInfoAsync(_ObjectType, _item, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetObjectTypeInfoAsync(ByVal _ObjectType As Integer, ByVal _item As String, ByVal userState As Object)
            If (Me.GetObjectTypeInfoOperationCompleted Is Nothing) Then
                Me.GetObjectTypeInfoOperationCompleted = AddressOf Me.OnGetObjectTypeInfoOperationCompleted
            End If
            Me.InvokeAsync("GetObjectTypeInfo", New Object() {_ObjectType, _item}, Me.GetObjectTypeInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetObjectTypeInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetObjectTypeInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetObjectTypeInfoCompleted(Me, New GetObjectTypeInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/Login", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal UserName As String, ByVal Password As String, ByVal AuthorityID As Integer) As Token
            ' Login is the only operation here that returns a Token, and that object is what the
            ' token-taking operations expect. A rejected login appears however the service reports
            ' it: as a fault thrown as SoapException, or in whatever Token it sends back.
            Dim results() As Object = Me.Invoke("Login", New Object() {UserName, Password, AuthorityID})
            Return CType(results(0),Token)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal UserName As String, ByVal Password As String, ByVal AuthorityID As Integer)
            Me.LoginAsync(UserName, Password, AuthorityID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal UserName As String, ByVal Password As String, ByVal AuthorityID As Integer, ByVal userState As Object)
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            ' The credentials travel in the same argument array as in the synchronous call.
            ' userState is not sent to the service; it only identifies this call locally.
            Me.InvokeAsync("Login", New Object() {UserName, Password, AuthorityID}, Me.LoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.whirlwind-service.example/whirlwind/CheckFunctionality", RequestNamespace:="http://www.whirlwind-service.example/whirlwind", ResponseNamespace:="http://www.whirlwind-service.example/whirlwind", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFunctionality(ByVal UserID As Integer) As Boolean
            ' The Boolean result is unboxed from results(0). UserID is an Integer, not a Token, so
            ' this method itself does not require a Token.
            Dim results() As Object = Me.Invoke("CheckFunctionality", New Object() {UserID})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckFunctionalityAsync(ByVal UserID As Integer)
            Me.CheckFunctionalityAsync(UserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckFunctionalityAsync(ByVal UserID As Integer, ByVal userState As Object)
            If (Me.CheckFunctionalityOperationCompleted Is Nothing) Then
                Me.CheckFunctionalityOperationCompleted = AddressOf Me.OnCheckFunctionalityOperationCompleted
            End If
            Me.InvokeAsync("CheckFunctionality", New Object() {UserID}, Me.CheckFunctionalityOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckFunctionalityOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckFunctionalityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckFunctionalityCompleted(Me, New CheckFunctionalityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base CancelAsync, which cancels the pending asynchronous call
            ' started with the same userState. That call's Completed event is still raised, with
            ' Cancelled set to True.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a service on this machine. The constructor and the Url
        ''' setter use the answer to manage default credentials automatically.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and String.Empty (compared by reference with Is) return False before any
            ' parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri requires an absolute URI. A relative or malformed string throws
            ' UriFormatException, which propagates out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only the host name localhost, in any letter case, with a port of 1024 or above
            ' counts as local. Example: localhost on port 8080 is local; localhost on port 80 is
            ' not, and neither is a numeric loopback address on port 8080, because the host text
            ' is compared rather than the address. A URL without a port uses its scheme default,
            ' such as 80 for http, so it is never local.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any other absolute URL is treated as remote.
            Return false
        End Function
    End Class
    
End Namespace
