Imports System.IO
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports System.Web.Services.Protocols

''' <summary>
''' Starts the document service stand-in on port 52991, the Dev web reference's own default port,
''' with three documents, for the tests of the document clients.
''' </summary>
Public Class DocumentServiceFixture
    Implements IDisposable

    ''' <summary>
    ''' The address the clients are pointed at, and the one the Dev web reference must reach with no
    ''' Url set; any other path gets a 404 from the service.
    ''' </summary>
    Public Const Address As String = "http://localhost:52991/DocumentAPI.svc/Legacy"
    ''' <summary>
    ''' A folder name new to each fixture, so one test run never reads another's documents; Dispose
    ''' deletes it with everything in it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "calrodor-documents-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _service As DocumentService

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Documents 1 and 2 share EXT-1 and documents 1 and 3 are both Deed, so a search by
        ' external id or by type has two matches; only document 1 gets an attachment.
        WriteDocument(1, "EXT-1", "Deed")
        WriteDocument(2, "EXT-1", "Lien")
        WriteDocument(3, "EXT-3", "Deed")
        File.WriteAllText(Path.Combine(Folder, "1.attachment"), "scan of 1")
        ' The service compares every call's username and password with these; a test passes
        ' "wrong" to get its fault.
        _service = New DocumentService(52991, Folder, "clerk", "secret")
        _service.Start()
    End Sub

    Private Sub WriteDocument(internalId As Integer, externalId As String, documentType As String)
        ' Each child element is a field the service can search on; Image holds "image-" and the
        ' id, so a test can tell whether images came back.
        Dim document As New XElement("Document", New XElement("InternalId", internalId), New XElement("ExternalId", externalId),
                                     New XElement("DocumentType", documentType), New XElement("Image", "image-" & internalId))
        ' The service reads every *.xml file whatever its name, but it finds an attachment by
        ' <InternalId>.attachment.
        document.Save(Path.Combine(Folder, internalId & ".xml"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener makes the serving thread's GetContext fail, which ends its loop.
        _service.Stop()
        Directory.Delete(Folder, True)
    End Sub
End Class

Public Class DocumentServiceTests
    Implements IClassFixture(Of DocumentServiceFixture)

    ''' <summary>
    ''' A new client for each call, using the SOAP 1.1 binding that the service's envelopes follow.
    ''' </summary>
    Private Shared Function LiveClient() As DocumentApiServiceLive.DocumentAPIClient
        Return New DocumentApiServiceLive.DocumentAPIClient(New BasicHttpBinding(), New EndpointAddress(DocumentServiceFixture.Address))
    End Function

    ''' <summary>
    ''' Reads a &lt;Documents&gt; reply and yields each document's InternalId in the order the
    ''' folder listed the files, so callers sort before comparing.
    ''' </summary>
    Private Shared Function InternalIds(documents As String) As IEnumerable(Of String)
        Return XElement.Parse(documents).Elements("Document").Select(Function(document) document.Element("InternalId").Value)
    End Function

    <Fact>
    Public Sub WcfLiveClientAnswersAllFourOperations()
        Dim client = LiveClient()

        ' With returnImage True the Image element stays; with False the service removes it, so
        ' Element returns Nothing.
        Dim withImage = XElement.Parse(client.GetDocument(2, "clerk", "secret", True))
        Assert.Equal("EXT-1", withImage.Element("ExternalId").Value)
        Assert.Equal("image-2", withImage.Element("Image").Value)
        Assert.Null(XElement.Parse(client.GetDocument(2, "clerk", "secret", False)).Element("Image"))

        Dim byExternalId = client.GetDocumentsByExternalId("EXT-1", "clerk", "secret", False)
        Assert.Equal({"1", "2"}, InternalIds(byExternalId).OrderBy(Function(id) id))
        ' With returnImages False the reply holds no image text at all.
        Assert.DoesNotContain("image-", byExternalId)

        ' Every child of Search must equal the document's field of that name: Deed matches 1 and
        ' 3, and EXT-3 leaves only 3.
        Dim deeds = client.GetDocuments("<Search><DocumentType>Deed</DocumentType><ExternalId>EXT-3</ExternalId></Search>", "clerk", "secret")
        Assert.Equal({"3"}, InternalIds(deeds))

        Assert.Equal("scan of 1", Text.Encoding.UTF8.GetString(Convert.FromBase64String(client.GetDocumentAttachment(1, "clerk", "secret"))))
    End Sub

    <Fact>
    Public Async Function DevWebReferenceAnswersAtItsDefaultAddressBlockingAndAsync() As Task
        Dim client As New DocumentApiWebReferenceDev.DocumentAPI()

        Assert.Equal({"1", "3"}, InternalIds(client.GetDocuments("<Search><DocumentType>Deed</DocumentType></Search>", "clerk", "secret")).OrderBy(Function(id) id))
        Assert.Equal("EXT-3", XElement.Parse(client.GetDocument(3, "clerk", "secret", False)).Element("ExternalId").Value)

        ' The Completed event hands over the result, and the TaskCompletionSource turns it into a
        ' task; the 30-second delay makes a missing event fail the test instead of hanging it.
        Dim completed As New TaskCompletionSource(Of String)
        AddHandler client.GetDocumentsByExternalIdCompleted, Sub(sender, e) completed.SetResult(e.Result)
        client.GetDocumentsByExternalIdAsync("EXT-3", "clerk", "secret", True)
        Assert.Same(completed.Task, Await Task.WhenAny(completed.Task, Task.Delay(30000)))
        Assert.Equal("image-3", XElement.Parse(completed.Task.Result).Element("Document").Element("Image").Value)
    End Function

    <Fact>
    Public Sub WrongPasswordReachesTheCallerAsTheServiceFault()
        ' The service answers 500 with a Fault carrying a detail element; the WCF client raises
        ' FaultException and the web reference raises SoapException, each with the faultstring
        ' text.
        Dim fault = Assert.Throws(Of FaultException)(Sub() LiveClient().GetDocument(1, "clerk", "wrong", False))
        Assert.Contains("Invalid username or password", fault.Message)

        Dim webReference As New DocumentApiWebReferenceLive.DocumentAPI With {.Url = DocumentServiceFixture.Address}
        Dim soapFault = Assert.Throws(Of SoapException)(Sub() webReference.GetDocumentsByExternalId("EXT-1", "clerk", "wrong", False))
        Assert.Contains("Invalid username or password", soapFault.Message)
    End Sub

    <Fact>
    Public Sub ServiceGoesOnAnsweringAfterACallerGivesUpBeforeItsReply()
        Dim body = "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><GetDocument xmlns=""http://tempuri.org/""><internalId>1</internalId><username>clerk</username><password>secret</password><returnImage>true</returnImage></GetDocument></s:Body></s:Envelope>"
        Dim service As New Uri(DocumentServiceFixture.Address)
        ' Content-Length counts characters, which equals bytes here because the body is ASCII.
        Dim request = Text.Encoding.UTF8.GetBytes("POST " & service.AbsolutePath & " HTTP/1.1" & vbCrLf & "Host: " & service.Host & vbCrLf & "Content-Type: text/xml" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf & body)
        For attempt = 1 To 5
            ' A zero linger makes closing send a reset, so the service's write of its reply fails;
            ' Serve catches that and waits for the next call.
            Using caller As New Net.Sockets.TcpClient(service.Host, service.Port) With {.LingerState = New Net.Sockets.LingerOption(True, 0)}
                caller.GetStream().Write(request, 0, request.Length)
            End Using
            Threading.Thread.Sleep(50)
        Next
        Threading.Thread.Sleep(500)

        ' The five-second timeout makes a stalled service fail quickly.
        Assert.Equal("EXT-3", XElement.Parse((New DocumentApiWebReferenceDev.DocumentAPI With {.Timeout = 5000}).GetDocument(3, "clerk", "secret", False)).Element("ExternalId").Value)
    End Sub

    <Fact>
    Public Sub UrlSetterDropsDefaultCredentialsOnlyWhenLeavingLocalhostWithoutAnExplicitChoice()
        ' With no explicit choice, default credentials start on and stay on for a localhost Url,
        ' and are dropped once the Url leaves localhost.
        Dim unchosen As New DocumentApiWebReferenceDev.DocumentAPI()
        Assert.True(unchosen.UseDefaultCredentials)
        unchosen.Url = "http://localhost:8080/DocumentAPI.svc/Legacy"
        Assert.True(unchosen.UseDefaultCredentials)
        unchosen.Url = "http://documents.example:8080/DocumentAPI.svc/Legacy"
        Assert.False(unchosen.UseDefaultCredentials)

        ' An explicit True is kept even after the Url leaves localhost.
        Dim chosen As New DocumentApiWebReferenceDev.DocumentAPI With {.UseDefaultCredentials = True}
        chosen.Url = "http://documents.example:8080/DocumentAPI.svc/Legacy"
        Assert.True(chosen.UseDefaultCredentials)
    End Sub

End Class
