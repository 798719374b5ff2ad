' Declares delegate types that handlers of asynchronous document-call completion events must
' match; each takes the raising object as sender and an operation-specific arguments type, so a
' handler can read that call's outcome without casting.
Option Strict On
Option Explicit On


Namespace DocumentApiWebReferenceDev
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub GetDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub GetDocumentsByExternalIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentsByExternalIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub GetDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentsCompletedEventArgs)
End Namespace
