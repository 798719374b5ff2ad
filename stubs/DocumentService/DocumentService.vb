' Stand-in for the document service, which cannot be had here. It answers the four SOAP 1.1
' operations of the DocumentAPI contract (GetDocuments, GetDocument, GetDocumentsByExternalId,
' GetDocumentAttachment) over HTTP on localhost at /DocumentAPI.svc/Legacy, from a folder:
'   <anything>.xml   one document: a <Document> element whose child elements are its fields;
'                    InternalId and ExternalId name it, and Image holds its image data
'   <InternalId>.attachment   that document's attachment, returned base64-encoded
' A call with another username or password gets a SOAP fault.
Imports System.IO
Imports System.Net
Imports System.Threading

Public Class DocumentService

    Private Shared ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly Tempuri As XNamespace = "http://tempuri.org/"

    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _folder As String
    Private ReadOnly _username As String
    Private ReadOnly _password As String

    Public Sub New(port As Integer, folder As String, username As String, password As String)
        _listener.Prefixes.Add("http://localhost:" & port & "/")
        _folder = folder
        _username = username
        _password = password
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException
                Return
            End Try
            If context.Request.Url.AbsolutePath <> "/DocumentAPI.svc/Legacy" Then
                context.Response.StatusCode = 404
                context.Response.Close()
                Continue Do
            End If
            Dim reply As XElement
            Try
                Dim operation As XElement = XDocument.Load(context.Request.InputStream).Root.Element(Soap + "Body").Elements().First()
                reply = New XElement(Tempuri + (operation.Name.LocalName & "Response"),
                                     New XElement(Tempuri + (operation.Name.LocalName & "Result"), Answer(operation)))
                context.Response.StatusCode = 200
            Catch ex As Exception
                ' A SOAP 1.1 fault about the body carries a detail element; clients take one
                ' without it for a header fault.
                reply = New XElement(Soap + "Fault", New XElement("faultcode", "s:Client"), New XElement("faultstring", ex.Message), New XElement("detail"))
                context.Response.StatusCode = 500
            End Try
            context.Response.ContentType = "text/xml; charset=utf-8"
            Dim envelope As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "s", Soap.NamespaceName), New XElement(Soap + "Body", reply))
            Try
                Using writer As New StreamWriter(context.Response.OutputStream, New Text.UTF8Encoding(False))
                    envelope.Save(writer, SaveOptions.DisableFormatting)
                End Using
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is HttpListenerException
                ' The caller gave up before its reply; the service goes on with the next call.
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' The result text of one operation; an error becomes the fault's message.
    ''' </summary>
    Private Function Answer(operation As XElement) As String
        Dim parameter = Function(name As String) operation.Elements().Single(Function(element) element.Name.LocalName = name).Value
        If parameter("username") <> _username OrElse parameter("password") <> _password Then
            Throw New UnauthorizedAccessException("Invalid username or password.")
        End If
        Dim documents As IEnumerable(Of XElement) = Directory.GetFiles(_folder, "*.xml").Select(Function(file) XElement.Load(file)).ToList()
        Select Case operation.Name.LocalName
            Case "GetDocument"
                Dim document As XElement = FindDocument(documents, parameter("internalId"))
                Return WithImage(document, CBool(parameter("returnImage"))).ToString(SaveOptions.DisableFormatting)
            Case "GetDocumentsByExternalId"
                Dim externalId As String = parameter("externalId")
                Dim returnImages As Boolean = CBool(parameter("returnImages"))
                Dim matches = documents.Where(Function(document) document.Element("ExternalId")?.Value = externalId)
                Return ListOf(matches.Select(Function(document) WithImage(document, returnImages)))
            Case "GetDocuments"
                Dim search As XElement = XElement.Parse(parameter("xmlSearchRequest"))
                Return ListOf(documents.Where(Function(document) search.Elements().All(Function(field) document.Element(field.Name.LocalName)?.Value = field.Value)))
            Case "GetDocumentAttachment"
                Dim internalId As String = FindDocument(documents, parameter("internalId")).Element("InternalId").Value
                Dim attachment As String = Path.Combine(_folder, internalId & ".attachment")
                If Not File.Exists(attachment) Then
                    Throw New FileNotFoundException("Document " & internalId & " has no attachment.")
                End If
                Return Convert.ToBase64String(File.ReadAllBytes(attachment))
        End Select
        Throw New NotSupportedException("Unknown operation " & operation.Name.LocalName & ".")
    End Function

    Private Shared Function FindDocument(documents As IEnumerable(Of XElement), internalId As String) As XElement
        Dim document As XElement = documents.FirstOrDefault(Function(candidate) candidate.Element("InternalId")?.Value = internalId)
        If document Is Nothing Then
            Throw New KeyNotFoundException("No document has internal id " & internalId & ".")
        End If
        Return document
    End Function

    Private Shared Function WithImage(document As XElement, returnImage As Boolean) As XElement
        If Not returnImage Then
            document.Elements("Image").Remove()
        End If
        Return document
    End Function

    Private Shared Function ListOf(documents As IEnumerable(Of XElement)) As String
        Return New XElement("Documents", documents).ToString(SaveOptions.DisableFormatting)
    End Function

End Class
