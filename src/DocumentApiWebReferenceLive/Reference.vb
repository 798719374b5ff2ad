' Client proxy with the same three SOAP lookups, a search by XML request string, one document by
' integer id and documents by external id, each sending a username and password and returning the
' reply string. Every lookup has a blocking form over Invoke and an Async form that passes through
' InvokeAsync, a lazily cached callback, a private completion handler and a public event whose
' typed args release the reply through Result. The constructor targets an HTTPS address on a
' non-local host, so the local-address credential logic never switches credentials on. The flag
' shared by the shadowed Url and UseDefaultCredentials is set at construction, and later address
' changes leave credentials as the caller set them.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DocumentApiWebReferenceLive
    
    ''' <summary>
    ''' The binding name and namespace here, and the SOAP method attributes below, make up the wire
    ''' contract; in wrapped literal style, parameter names become request element names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_IDocumentAPI", [Namespace]:="http://tempuri.org/")>  _
    Public Class DocumentAPI
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Built on the first GetDocumentsAsync call and reused for the life of the instance.
        ''' </summary>
        Private GetDocumentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily built and reused, for GetDocumentAsync.
        ''' </summary>
        Private GetDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily built and reused, for GetDocumentsByExternalIdAsync.
        ''' </summary>
        Private GetDocumentsByExternalIdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' When False, moving Url from a local to a non-local address turns default credentials
        ''' off; when True, Url changes never touch them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Runs the shadowed setter with base Url still Nothing, so the old-address test is
            ' False and credentials stay as they are.
            Me.Url = "https://services.documentapi.example/Public/DocumentAPI/DocumentAPI.svc/Legacy"
            ' HTTPS defaults to port 443, below 1024, and the host is not localhost, so the Else
            ' branch runs.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Placed after the assignment above because that setter marks the flag True; the
                ' reset records the choice as automatic.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Taken here: the flag is fixed True, so later Url assignments leave default
                ' credentials unchanged.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadowed: the credential check only runs when the property is reached through a
        ''' reference typed as this class.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Needs an old local address, an automatic credential choice and a new non-local
                ' address all at once; with this constructor's start address the first test
                ' already fails.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Sets the base property directly, leaving the flag False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting through this property, even to the current value, marks credentials as chosen by
        ''' the caller.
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
        ''' Raised on completion of GetDocumentsAsync when a handler is attached at that time.
        ''' </summary>
        Public Event GetDocumentsCompleted As GetDocumentsCompletedEventHandler
        
        Public Event GetDocumentCompleted As GetDocumentCompletedEventHandler
        
        Public Event GetDocumentsByExternalIdCompleted As GetDocumentsByExternalIdCompletedEventHandler
        
        ''' <summary>
        ''' The action and namespace strings are split with &amp; _, which joins them into the same
        ''' single literal.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IDocumentAPI/GetDocuments", RequestNamespace:="http://tempuri.org"& _ 
            "/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocuments(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String) As String
            ' The name string must match this method's name, because Invoke uses it to find the
            ' SOAP metadata, and the array must follow the parameter order; element 0 of the
            ' result is the reply.
            Dim results() As Object = Me.Invoke("GetDocuments", New Object() {xmlSearchRequest, username, password})
            ' Throws if the reply is not a String; a missing reply yields Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls the full overload with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetDocumentsAsync(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String)
            Me.GetDocumentsAsync(xmlSearchRequest, username, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back as the event args' UserState and is the key CancelAsync uses to
        ''' pick a pending call.
        ''' </summary>
        Public Overloads Sub GetDocumentsAsync(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.GetDocumentsOperationCompleted Is Nothing) Then
                Me.GetDocumentsOperationCompleted = AddressOf Me.OnGetDocumentsOperationCompleted
            End If
            ' Starts the call and returns; the callback fires on reply, error or cancellation.
            Me.InvokeAsync("GetDocuments", New Object() {xmlSearchRequest, username, password}, Me.GetDocumentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Copies the base completion args into the typed args and raises the event.
        ''' </summary>
        Private Sub OnGetDocumentsOperationCompleted(ByVal arg As Object)
            ' GetDocumentsCompletedEvent is the event's backing delegate; when it is Nothing no
            ' args are built and the reply is dropped.
            If (Not (Me.GetDocumentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocumentsCompleted(Me, New GetDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The concatenated namespace strings equal the single-line form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IDocumentAPI/GetDocument", RequestNamespace:="http://tempuri.org"& _ 
            "/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocument(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean) As String
            ' Boxes the integer id and the boolean into the array in signature order.
            Dim results() As Object = Me.Invoke("GetDocument", New Object() {internalId, username, password, returnImage})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls the full overload with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetDocumentAsync(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean)
            Me.GetDocumentAsync(internalId, username, password, returnImage, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the same argument order as the blocking GetDocument, since both run through the
        ''' same SOAP metadata.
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
        ''' The namespace literal is split mid-word with &amp; _, but the joined value is unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IDocumentAPI/GetDocumentsByExternalId", RequestNamespace:="http://te"& _ 
            "mpuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocumentsByExternalId(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean) As String
            ' externalId is sent as a string and returnImages as a boolean, in signature order.
            Dim results() As Object = Me.Invoke("GetDocumentsByExternalId", New Object() {externalId, username, password, returnImages})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls the full overload with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetDocumentsByExternalIdAsync(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean)
            Me.GetDocumentsByExternalIdAsync(externalId, username, password, returnImages, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback once, then starts the call without blocking.
        ''' </summary>
        Public Overloads Sub GetDocumentsByExternalIdAsync(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean, ByVal userState As Object)
            If (Me.GetDocumentsByExternalIdOperationCompleted Is Nothing) Then
                Me.GetDocumentsByExternalIdOperationCompleted = AddressOf Me.OnGetDocumentsByExternalIdOperationCompleted
            End If
            Me.InvokeAsync("GetDocumentsByExternalId", New Object() {externalId, username, password, returnImages}, Me.GetDocumentsByExternalIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Without a handler, the completion is ignored.
        ''' </summary>
        Private Sub OnGetDocumentsByExternalIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocumentsByExternalIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocumentsByExternalIdCompleted(Me, New GetDocumentsByExternalIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes through to the base; the matching pending call completes with Cancelled True, and
        ''' its Result then throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Local means host localhost, compared ignoring case, and port 1024 or higher; the HTTPS
        ''' start address (port 443) fails both tests.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns False before any Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a relative or malformed address, which then surfaces
            ' from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetDocumentsCompleted, holding the raw results array next to the
    ''' base's error, cancel flag and user state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDocumentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds it, from the proxy's completion handler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws through RaiseExceptionIfNecessary when the call failed (TargetInvocationException
        ''' wrapping Error) or was cancelled (InvalidOperationException); only after a successful
        ''' reply is results(0) read.
        ''' </summary>
        Public ReadOnly Property Result As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetDocumentCompleted, with the same throw-before-read Result.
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
        
        Public ReadOnly Property Result As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetDocumentsByExternalIdCompleted; Result behaves the same way.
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
        
        Public ReadOnly Property Result As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
