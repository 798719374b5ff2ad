' Defines the SOAP client for a document service with four operations: a search driven by an XML
' query string, a fetch by integer id, a lookup by external string id and an attachment fetch by
' integer id. Each operation has a request and a reply message class whose single Body member
' holds a data-contract body class, and that body is written directly as the operation-named
' element. DocumentAPIClient offers two overloads per operation. One passes message objects
' straight over the WCF channel. The other takes plain arguments, builds the request, calls the
' first overload through IDocumentAPI and unwraps the reply's single string.
Imports System.Runtime.Serialization


Namespace DocumentApiServiceLive
    
    ''' <summary>
    ''' Request message for the search. With IsWrapped false no extra wrapper element is added, so
    ''' the Body member below is serialized as the whole SOAP body content.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsRequest
        
        ''' <summary>
        ''' The Name and Namespace here fix the element the body is written as, so they have to stay
        ''' in step with the service contract. Order 0 is the only position because this is the sole
        ''' body member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocuments", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentsRequestBody
        
        ''' <summary>
        ''' Body stays Nothing until it is assigned. The client overloads always create and fill it
        ''' before sending.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the given body reference as is, with no null check.
        ''' </summary>
        Public Sub New(ByVal Body As GetDocumentsRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Elements are written in Order sequence: xmlSearchRequest, username, password.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsRequestBody
        
        ''' <summary>
        ''' EmitDefaultValue false on every string field here means a field left Nothing is omitted
        ''' from the XML entirely, rather than written as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public xmlSearchRequest As String
        
        ''' <summary>
        ''' Credentials travel inside each body next to the query data. Every request body in this
        ''' namespace repeats username at Order 1 and password at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public password As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Fills all three fields in one step, which matches the field-by-field assignments made in
        ''' DocumentAPIClient.GetDocuments.
        ''' </summary>
        Public Sub New(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String)
            MyBase.New
            Me.xmlSearchRequest = xmlSearchRequest
            Me.username = username
            Me.password = password
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply message for the search, also unwrapped, so its body is read from the element named in
    ''' the attribute on Body.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocumentsResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentsResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Wraps an existing reply body. Callers normally receive this object from the channel
        ''' rather than building it.
        ''' </summary>
        Public Sub New(ByVal Body As GetDocumentsResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Body of the search reply. The matching documents come back as one string.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsResponseBody
        
        ''' <summary>
        ''' If the reply carries no such element, the field keeps its default, and the search result
        ''' reads as Nothing, not as an empty string.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetDocumentsResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetDocumentsResult As String)
            MyBase.New
            Me.GetDocumentsResult = GetDocumentsResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Request message for fetching one document by its integer id.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocument", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As GetDocumentRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Elements are written in Order sequence: internalId, username, password, returnImage.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentRequestBody
        
        ''' <summary>
        ''' This member has no EmitDefaultValue setting, so an internalId of 0 is still written as
        ''' an element, unlike the string fields beside it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>  _
        Public internalId As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public password As String
        
        ''' <summary>
        ''' Boolean members are always written as well, so a returnImage of False still appears in
        ''' the XML as an element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public returnImage As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Example: New(42, "u", Nothing, False) serializes internalId 42, username u and
        ''' returnImage false in that order. Password is dropped because it is Nothing.
        ''' </summary>
        Public Sub New(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean)
            MyBase.New
            Me.internalId = internalId
            Me.username = username
            Me.password = password
            Me.returnImage = returnImage
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply message for the single-document fetch.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocumentResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As GetDocumentResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentResponseBody
        
        ''' <summary>
        ''' The whole single-document reply arrives as this one string. It is Nothing when the
        ''' element is absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetDocumentResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetDocumentResult As String)
            MyBase.New
            Me.GetDocumentResult = GetDocumentResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Request message for the lookup keyed by an external id string.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsByExternalIdRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocumentsByExternalId", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentsByExternalIdRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As GetDocumentsByExternalIdRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsByExternalIdRequestBody
        
        ''' <summary>
        ''' Unlike the other lookups, the key here is a string. An externalId left Nothing is
        ''' therefore omitted from the XML instead of being sent as a default value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public externalId As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public password As String
        
        ''' <summary>
        ''' This flag is plural, unlike returnImage on GetDocumentRequestBody, and it is always
        ''' written, including when False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public returnImages As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean)
            MyBase.New
            Me.externalId = externalId
            Me.username = username
            Me.password = password
            Me.returnImages = returnImages
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply message for the external-id lookup.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsByExternalIdResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocumentsByExternalIdResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentsByExternalIdResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As GetDocumentsByExternalIdResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Body of the external-id reply. Every matching document comes back in the one string.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentsByExternalIdResponseBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetDocumentsByExternalIdResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetDocumentsByExternalIdResult As String)
            MyBase.New
            Me.GetDocumentsByExternalIdResult = GetDocumentsByExternalIdResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Request message for fetching a document's attachment by integer id.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentAttachmentRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocumentAttachment", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentAttachmentRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As GetDocumentAttachmentRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as GetDocumentRequestBody without the image flag: the id first, then the
    ''' credential pair.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentAttachmentRequestBody
        
        ''' <summary>
        ''' Written even when 0, as with the id on GetDocumentRequestBody.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>  _
        Public internalId As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public password As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal internalId As Integer, ByVal username As String, ByVal password As String)
            MyBase.New
            Me.internalId = internalId
            Me.username = username
            Me.password = password
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply message for the attachment fetch.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentAttachmentResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetDocumentAttachmentResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetDocumentAttachmentResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As GetDocumentAttachmentResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class GetDocumentAttachmentResponseBody
        
        ''' <summary>
        ''' The attachment reply comes back as a single string. It is Nothing when the element is
        ''' absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetDocumentAttachmentResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal GetDocumentAttachmentResult As String)
            MyBase.New
            Me.GetDocumentAttachmentResult = GetDocumentAttachmentResult
        End Sub
    End Class
    
    ''' <summary>
    ''' WCF client for the IDocumentAPI contract. ClientBase supplies the Channel proxy and the open
    ''' and close lifetime. Implementing the interface lets the plain-argument overloads reach the
    ''' message-level methods by casting Me.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DocumentAPIClient
        Inherits System.ServiceModel.ClientBase(Of CalroDor.DocumentApiServiceLive.IDocumentAPI)
        Implements CalroDor.DocumentApiServiceLive.IDocumentAPI
        
        ''' <summary>
        ''' Takes the binding and address from the application configuration's client endpoint for
        ''' IDocumentAPI.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the client endpoint with this name from configuration, which matters when more
        ''' than one endpoint serves the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding from configuration but sends to remoteAddress, given
        ''' here as a string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the previous constructor, with the address already built as an EndpointAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code, so no configuration entry is read for binding or
        ''' address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Message-level call: hands the request to the channel and returns the reply object
        ''' untouched. The plain-argument overload below funnels through this method.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetDocuments(ByVal request As CalroDor.DocumentApiServiceLive.GetDocumentsRequest) As CalroDor.DocumentApiServiceLive.GetDocumentsResponse Implements CalroDor.DocumentApiServiceLive.IDocumentAPI.GetDocuments
            Return MyBase.Channel.GetDocuments(request)
        End Function
        
        ''' <summary>
        ''' Turns three plain strings into a GetDocumentsRequest, sends it and returns only the
        ''' result string. Any argument passed as Nothing is left out of the XML.
        ''' </summary>
        Public Function GetDocuments(ByVal xmlSearchRequest As String, ByVal username As String, ByVal password As String) As String
            Dim inValue As CalroDor.DocumentApiServiceLive.GetDocumentsRequest = New CalroDor.DocumentApiServiceLive.GetDocumentsRequest()
            ' The body has to exist before its fields are set, because the parameterless
            ' GetDocumentsRequest constructor leaves Body as Nothing.
            inValue.Body = New CalroDor.DocumentApiServiceLive.GetDocumentsRequestBody()
            inValue.Body.xmlSearchRequest = xmlSearchRequest
            inValue.Body.username = username
            inValue.Body.password = password
            ' Calling through the IDocumentAPI cast reaches the method marked Implements above, so
            ' anything added to that method also applies to this overload.
            Dim retVal As CalroDor.DocumentApiServiceLive.GetDocumentsResponse = CType(Me,CalroDor.DocumentApiServiceLive.IDocumentAPI).GetDocuments(inValue)
            ' If the reply body is Nothing, this member access throws NullReferenceException. A
            ' body without its result element instead returns Nothing.
            Return retVal.Body.GetDocumentsResult
        End Function
        
        ''' <summary>
        ''' Message-level single-document fetch, passed straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetDocument(ByVal request As CalroDor.DocumentApiServiceLive.GetDocumentRequest) As CalroDor.DocumentApiServiceLive.GetDocumentResponse Implements CalroDor.DocumentApiServiceLive.IDocumentAPI.GetDocument
            Return MyBase.Channel.GetDocument(request)
        End Function
        
        ''' <summary>
        ''' Builds a GetDocumentRequest from the id, the credentials and the image flag, then
        ''' returns the reply's single string.
        ''' </summary>
        Public Function GetDocument(ByVal internalId As Integer, ByVal username As String, ByVal password As String, ByVal returnImage As Boolean) As String
            Dim inValue As CalroDor.DocumentApiServiceLive.GetDocumentRequest = New CalroDor.DocumentApiServiceLive.GetDocumentRequest()
            inValue.Body = New CalroDor.DocumentApiServiceLive.GetDocumentRequestBody()
            inValue.Body.internalId = internalId
            inValue.Body.username = username
            inValue.Body.password = password
            ' Set last, but the serializer still writes it last because of its Order 3, whatever
            ' the assignment order.
            inValue.Body.returnImage = returnImage
            ' Same route as the search overload: through the interface to the channel call.
            Dim retVal As CalroDor.DocumentApiServiceLive.GetDocumentResponse = CType(Me,CalroDor.DocumentApiServiceLive.IDocumentAPI).GetDocument(inValue)
            Return retVal.Body.GetDocumentResult
        End Function
        
        ''' <summary>
        ''' Message-level external-id lookup, passed straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetDocumentsByExternalId(ByVal request As CalroDor.DocumentApiServiceLive.GetDocumentsByExternalIdRequest) As CalroDor.DocumentApiServiceLive.GetDocumentsByExternalIdResponse Implements CalroDor.DocumentApiServiceLive.IDocumentAPI.GetDocumentsByExternalId
            Return MyBase.Channel.GetDocumentsByExternalId(request)
        End Function
        
        ''' <summary>
        ''' Plain-argument lookup by external id. The returned string carries every match, as the
        ''' summary on the reply body states.
        ''' </summary>
        Public Function GetDocumentsByExternalId(ByVal externalId As String, ByVal username As String, ByVal password As String, ByVal returnImages As Boolean) As String
            Dim inValue As CalroDor.DocumentApiServiceLive.GetDocumentsByExternalIdRequest = New CalroDor.DocumentApiServiceLive.GetDocumentsByExternalIdRequest()
            inValue.Body = New CalroDor.DocumentApiServiceLive.GetDocumentsByExternalIdRequestBody()
            inValue.Body.externalId = externalId
            inValue.Body.username = username
            inValue.Body.password = password
            inValue.Body.returnImages = returnImages
            ' Goes through the interface to the Implements method, like the other plain-argument
            ' overloads.
            Dim retVal As CalroDor.DocumentApiServiceLive.GetDocumentsByExternalIdResponse = CType(Me,CalroDor.DocumentApiServiceLive.IDocumentAPI).GetDocumentsByExternalId(inValue)
            ' The same null rule as the other overloads applies: a missing body throws, and a
            ' missing result element gives Nothing.
            Return retVal.Body.GetDocumentsByExternalIdResult
        End Function
        
        ''' <summary>
        ''' Message-level attachment fetch, passed straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetDocumentAttachment(ByVal request As CalroDor.DocumentApiServiceLive.GetDocumentAttachmentRequest) As CalroDor.DocumentApiServiceLive.GetDocumentAttachmentResponse Implements CalroDor.DocumentApiServiceLive.IDocumentAPI.GetDocumentAttachment
            Return MyBase.Channel.GetDocumentAttachment(request)
        End Function
        
        ''' <summary>
        ''' Builds a GetDocumentAttachmentRequest from the id and credentials only. No image flag
        ''' exists for this operation.
        ''' </summary>
        Public Function GetDocumentAttachment(ByVal internalId As Integer, ByVal username As String, ByVal password As String) As String
            Dim inValue As CalroDor.DocumentApiServiceLive.GetDocumentAttachmentRequest = New CalroDor.DocumentApiServiceLive.GetDocumentAttachmentRequest()
            inValue.Body = New CalroDor.DocumentApiServiceLive.GetDocumentAttachmentRequestBody()
            inValue.Body.internalId = internalId
            inValue.Body.username = username
            inValue.Body.password = password
            Dim retVal As CalroDor.DocumentApiServiceLive.GetDocumentAttachmentResponse = CType(Me,CalroDor.DocumentApiServiceLive.IDocumentAPI).GetDocumentAttachment(inValue)
            ' Returns the attachment reply's single string, or Nothing when the element is absent.
            Return retVal.Body.GetDocumentAttachmentResult
        End Function
    End Class
    
End Namespace
