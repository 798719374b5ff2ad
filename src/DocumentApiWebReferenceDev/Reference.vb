' Client proxy for a SOAP document service reached over HTTP, offering three lookups: a search
' driven by an XML request string, a single document by integer id, and documents by external id.
' Each lookup sends a username and password and returns the reply as a string. Each also comes as
' a blocking call through Invoke and as an Async pair that runs InvokeAsync, a cached callback, a
' private completion handler and a public event whose typed arguments expose the string through
' Result. The constructor points the client at a localhost address on a high port and turns on
' default credentials for it. The shadowed Url and UseDefaultCredentials properties share a flag,
' so credentials chosen automatically for a local address are dropped when the client moves to a
' non-local one, while a caller's explicit choice is kept.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DocumentApiWebReferenceDev

    ''' <summary>
    ''' The binding attribute and the SOAP method attributes below fix the action, namespaces and
    ''' wrapped literal message shape; in wrapped style the parameter names become XML element
    ''' names, so renaming a parameter changes what goes on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_IDocumentAPI", [Namespace]:="http://tempuri.org/")>  _
    Public Class DocumentAPI
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion callback for GetDocumentsAsync, built on the first async call and reused
        ''' after that, so each instance creates this delegate at most once.
        ''' </summary>
        Private GetDocumentsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Same lazily built callback, for GetDocumentAsync.
        ''' </summary>
        Private GetDocumentOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Same lazily built callback, for GetDocumentsByExternalIdAsync.
        ''' </summary>
        Private GetDocumentsByExternalIdOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' While False, a move of Url from a local to a non-local address switches default
        ''' credentials off; it becomes True on any assignment through the shadowed
        ''' UseDefaultCredentials, or at once when the start address is not local.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New()
            ' Goes through the shadowed Url setter, but base Url is still Nothing here, so the
            ' old-address check returns False and credentials are left untouched.
            Me.Url = "http://localhost:52991/DocumentAPI.svc/Legacy"
            ' localhost on port 52991 passes both tests (port at least 1024, host equal to
            ' localHost ignoring case), so this branch runs.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above: the shadowed setter has just marked the choice
                ' explicit, and resetting it marks it automatic so a later non-local Url can
                ' revoke it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local start address fixes the flag, so later Url changes never touch
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows only applies through a reference typed as this class; through a base-typed
        ''' reference the base setter runs and the credential check is skipped.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are dropped only when all three hold: old address local, credentials
                ' not set by the caller, new address not local. Example: after construction,
                ' setting a remote host turns them off; setting another localhost URL on a high
                ' port keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the flag stays False rather than being
                    ' marked explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment, even of the current value, marks the choice explicit, after which Url
        ''' changes leave credentials alone.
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
        ''' Raised when GetDocumentsAsync finishes, and only if a handler is attached at that
        ''' moment.
        ''' </summary>
        Public Event GetDocumentsCompleted As GetDocumentsCompletedEventHandler

        Public Event GetDocumentCompleted As GetDocumentCompletedEventHandler

        Public Event GetDocumentsByExternalIdCompleted As GetDocumentsByExternalIdCompletedEventHandler

        ''' <summary>
        ''' Invoke finds the SOAP metadata by the name string, so it must match this method's name,
        ''' and the array order must match its parameters; element 0 of the returned array holds the
        ''' reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IDocumentAPI/GetDocuments", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocuments(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String) As String
            Dim results() As Object = Me.Invoke("GetDocuments", New Object() {xmlSearchRequest, username, password})
            ' A reply that is not a String makes CType throw; a missing reply comes back as
            ' Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as user state, so the completion event's UserState is Nothing.
        ''' </summary>
        Public Overloads Sub GetDocumentsAsync(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String)
            Me.GetDocumentsAsync(xmlSearchRequest, username, password, Nothing)
        End Sub

        ''' <summary>
        ''' userState travels with the call and returns in the event args' UserState, letting a
        ''' handler tell concurrent calls apart and letting CancelAsync target one of them.
        ''' </summary>
        Public Overloads Sub GetDocumentsAsync(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.GetDocumentsOperationCompleted Is Nothing) Then
                Me.GetDocumentsOperationCompleted = AddressOf Me.OnGetDocumentsOperationCompleted
            End If
            ' Returns at once; the cached callback runs when a reply, an error or a cancellation
            ' arrives.
            Me.InvokeAsync("GetDocuments", New Object() {xmlSearchRequest, username, password}, Me.GetDocumentsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Turns the base class's InvokeCompletedEventArgs into the typed args and raises the
        ''' public event, passing Results, Error, Cancelled and UserState through unchanged.
        ''' </summary>
        Private Sub OnGetDocumentsOperationCompleted(ByVal arg As Object)
            ' GetDocumentsCompletedEvent is the backing delegate field of the event; with no
            ' handler attached the reply is dropped.
            If (Not (Me.GetDocumentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocumentsCompleted(Me, New GetDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' internalId and returnImage are boxed into the argument array and serialized as an
        ''' integer and a boolean, in the order of this signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IDocumentAPI/GetDocument", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocument(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean) As String
            Dim results() As Object = Me.Invoke("GetDocument", New Object() {internalId, username, password, returnImage})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetDocumentAsync(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean)
            Me.GetDocumentAsync(internalId, username, password, returnImage, Nothing)
        End Sub

        ''' <summary>
        ''' Same lazy callback set-up as GetDocumentsAsync, with the four-element argument array.
        ''' </summary>
        Public Overloads Sub GetDocumentAsync(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean, ByVal userState As Object)
            If (Me.GetDocumentOperationCompleted Is Nothing) Then
                Me.GetDocumentOperationCompleted = AddressOf Me.OnGetDocumentOperationCompleted
            End If
            Me.InvokeAsync("GetDocument", New Object() {internalId, username, password, returnImage}, Me.GetDocumentOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetDocumentCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocumentCompleted(Me, New GetDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' externalId is a String, so more than one document may share it; returnImages is passed
        ''' as a boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IDocumentAPI/GetDocumentsByExternalId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocumentsByExternalId(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean) As String
            Dim results() As Object = Me.Invoke("GetDocumentsByExternalId", New Object() {externalId, username, password, returnImages})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetDocumentsByExternalIdAsync(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean)
            Me.GetDocumentsByExternalIdAsync(externalId, username, password, returnImages, Nothing)
        End Sub

        ''' <summary>
        ''' Argument order here must match the synchronous method's parameters, since both go
        ''' through the same SOAP metadata.
        ''' </summary>
        Public Overloads Sub GetDocumentsByExternalIdAsync(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean, ByVal userState As Object)
            If (Me.GetDocumentsByExternalIdOperationCompleted Is Nothing) Then
                Me.GetDocumentsByExternalIdOperationCompleted = AddressOf Me.OnGetDocumentsByExternalIdOperationCompleted
            End If
            Me.InvokeAsync("GetDocumentsByExternalId", New Object() {externalId, username, password, returnImages}, Me.GetDocumentsByExternalIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the base results in typed args; nothing happens without a handler.
        ''' </summary>
        Private Sub OnGetDocumentsByExternalIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocumentsByExternalIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocumentsByExternalIdCompleted(Me, New GetDocumentsByExternalIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base; the pending call started with this userState completes with
        ''' Cancelled set, and reading Result on its args then throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Treats an address as local when its host is localhost, compared ignoring case, and its
        ''' port is 1024 or above; a localhost URL on 52991 is local, one on default HTTP port 80 or
        ''' on any other host is not.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing url returns False without being parsed.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed address, so the
            ' constructor and the Url setter can throw from here.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Typed completion args for GetDocumentsCompleted, keeping the raw results array next to the
    ''' error, cancel flag and user state held by the base.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDocumentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion handler, can build
        ''' it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' RaiseExceptionIfNecessary throws if the call failed (wrapping Error in a
        ''' TargetInvocationException) or was cancelled (InvalidOperationException), so results(0)
        ''' is read only after a successful reply.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed completion args for GetDocumentCompleted; Result follows the same throw-then-read
    ''' rule.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDocumentCompletedEventArgs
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
    ''' Typed completion args for GetDocumentsByExternalIdCompleted, with the same Result behaviour.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDocumentsByExternalIdCompletedEventArgs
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

End Namespace
