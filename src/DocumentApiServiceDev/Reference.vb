' Declares two WCF service contracts, one per namespace, that offer the same four document
' operations, each sending one request message object and returning the matching response object.
' A client proxy or channel built on either interface handles the transport. The two contracts
' carry identical SOAP actions and differ only in ConfigurationName, so the namespace a caller
' picks decides which endpoint configuration is used.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel


Namespace DocumentApiServiceDev
    
    ''' <summary>
    ''' WCF matches ConfigurationName against the contract attribute of a client endpoint in
    ''' configuration, so the two must match exactly or creating a channel for this contract finds
    ''' no endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="DocumentApiServiceDev.IDocumentAPI")>  _
    Public Interface IDocumentAPI
        
        ''' <summary>
        ''' Action goes out as the SOAP action header the service dispatches on, and ReplyAction is
        ''' the action the response must carry; both must equal the service's values or the call
        ''' faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocuments", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentsResponse")>  _
        Function GetDocuments(ByVal request As GetDocumentsRequest) As GetDocumentsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocument", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentResponse")>  _
        Function GetDocument(ByVal request As GetDocumentRequest) As GetDocumentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocumentsByExternalId", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentsByExternalIdResponse")>  _
        Function GetDocumentsByExternalId(ByVal request As GetDocumentsByExternalIdRequest) As GetDocumentsByExternalIdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocumentAttachment", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentAttachmentResponse")>  _
        Function GetDocumentAttachment(ByVal request As GetDocumentAttachmentRequest) As GetDocumentAttachmentResponse
    End Interface
End Namespace

Namespace DocumentApiServiceLive
    
    ''' <summary>
    ''' Same operations and action URIs as the Dev contract, so messages are identical on the wire;
    ''' only this ConfigurationName differs, which selects the Live endpoint entry instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="DocumentApiServiceLive.IDocumentAPI")>  _
    Public Interface IDocumentAPI
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocuments", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentsResponse")>  _
        Function GetDocuments(ByVal request As GetDocumentsRequest) As GetDocumentsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocument", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentResponse")>  _
        Function GetDocument(ByVal request As GetDocumentRequest) As GetDocumentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocumentsByExternalId", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentsByExternalIdResponse")>  _
        Function GetDocumentsByExternalId(ByVal request As GetDocumentsByExternalIdRequest) As GetDocumentsByExternalIdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentAPI/GetDocumentAttachment", ReplyAction:="http://tempuri.org/IDocumentAPI/GetDocumentAttachmentResponse")>  _
        Function GetDocumentAttachment(ByVal request As GetDocumentAttachmentRequest) As GetDocumentAttachmentResponse
    End Interface
End Namespace
