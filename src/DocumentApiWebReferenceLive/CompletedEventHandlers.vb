' Declares the same completion-event delegate signatures as the Dev namespace, here for the Live
' namespace; each takes the raising object as sender plus an operation-specific arguments type,
' and handlers must match these exact signatures to subscribe.
Option Strict On
Option Explicit On


Namespace DocumentApiWebReferenceLive
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub GetDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub GetDocumentsByExternalIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentsByExternalIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub GetDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentsCompletedEventArgs)
End Namespace
