Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace SPWSLists
    
    ''' <summary>
    ''' Every delegate here fixes one handler signature, sender As Object plus one event-args type,
    ''' for one completion event; the GeneratedCodeAttribute only tags the declaration for tools and
    ''' has no effect at run time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub AddAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As AddAttachmentCompletedEventArgs)
    
    ''' <summary>
    ''' The sender reaches the handler typed only as Object, so a handler that needs the raising
    ''' object must cast it first; the outcome of the finished call travels in e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub AddDiscussionBoardItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddDiscussionBoardItemCompletedEventArgs)
    
    ''' <summary>
    ''' AddList and AddListFromFeature completions use separate args types, so a handler written
    ''' against one delegate does not match the other event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub AddListCompletedEventHandler(ByVal sender As Object, ByVal e As AddListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub AddListFromFeatureCompletedEventHandler(ByVal sender As Object, ByVal e As AddListFromFeatureCompletedEventArgs)
    
    ''' <summary>
    ''' ApplyContentTypeToList gets its own args type; a handler should check e's Error and
    ''' Cancelled before reading any result it carries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ApplyContentTypeToListCompletedEventHandler(ByVal sender As Object, ByVal e As ApplyContentTypeToListCompletedEventArgs)
    
    ''' <summary>
    ''' CheckInFile, CheckOutFile and UndoCheckOut each have a distinct delegate and args type, so
    ''' each of the three events needs a handler matching its own signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CheckInFileCompletedEventHandler(ByVal sender As Object, ByVal e As CheckInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CheckOutFileCompletedEventHandler(ByVal sender As Object, ByVal e As CheckOutFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CreateContentTypeCompletedEventHandler(ByVal sender As Object, ByVal e As CreateContentTypeCompletedEventArgs)
    
    ''' <summary>
    ''' Unlike most delegates here, e is the plain AsyncCompletedEventArgs, so a handler gets only
    ''' Error, Cancelled and UserState and no result value; success shows only as Error being
    ''' Nothing and Cancelled False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DeleteAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' DeleteContentType and DeleteContentTypeXmlDocument, unlike DeleteAttachment and DeleteList,
    ''' each pass their own derived args type to the handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DeleteContentTypeCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteContentTypeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DeleteContentTypeXmlDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteContentTypeXmlDocumentCompletedEventArgs)
    
    ''' <summary>
    ''' Like DeleteAttachment, this takes the base AsyncCompletedEventArgs; UserState is the only
    ''' way to tell which of several overlapping DeleteList calls finished.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DeleteListCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetAttachmentCollectionCompletedEventHandler(ByVal sender As Object, ByVal e As GetAttachmentCollectionCompletedEventArgs)
    
    ''' <summary>
    ''' GetList, GetListAndView and GetListCollection each use a separate args type; none of them
    ''' reuses another's.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListAndViewCompletedEventHandler(ByVal sender As Object, ByVal e As GetListAndViewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListCollectionCompletedEventHandler(ByVal sender As Object, ByVal e As GetListCollectionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListCompletedEventHandler(ByVal sender As Object, ByVal e As GetListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListContentTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetListContentTypeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListContentTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetListContentTypesCompletedEventArgs)
    
    ''' <summary>
    ''' GetListItemChanges and GetListItemChangesSinceToken differ only by a suffix, and each passes
    ''' its own args type to the handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListItemChangesCompletedEventHandler(ByVal sender As Object, ByVal e As GetListItemChangesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListItemChangesSinceTokenCompletedEventHandler(ByVal sender As Object, ByVal e As GetListItemChangesSinceTokenCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetListItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetListItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetVersionCollectionCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionCollectionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UndoCheckOutCompletedEventHandler(ByVal sender As Object, ByVal e As UndoCheckOutCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateContentTypeXmlDocument and UpdateContentTypesXmlDocument differ by a single letter and
    ''' each has its own args type, so the two handlers are easy to mix up when wiring events.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UpdateContentTypeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContentTypeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UpdateContentTypeXmlDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContentTypeXmlDocumentCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UpdateContentTypesXmlDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContentTypesXmlDocumentCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateList and UpdateListItems likewise each pass their own args type, so their handlers are
    ''' not interchangeable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UpdateListCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UpdateListItemsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateListItemsCompletedEventArgs)
    
End Namespace
