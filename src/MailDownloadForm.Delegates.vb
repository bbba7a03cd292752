' Declares two attachment controls and the delegate types the form's cross-thread helpers use.
' When InvokeRequired is true, a helper such as AddTreeNode wraps itself in its delegate and lets
' Invoke re-run it on the UI thread.
Partial Public Class MailDownloadForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents AttachmentPanel As System.Windows.Forms.Panel
    Friend WithEvents DownloadAttachmentsCheckBox As System.Windows.Forms.CheckBox

    Public Delegate Sub SetStatusItemTextHandler(stbar As StatusStrip, i As Integer, msg As String)

    Public Delegate Sub AddTreeNodeHandler(tree As TreeView, folderName As String)

    Public Delegate Sub AddChildTreeNodeHandler(tree As TreeView, folderName As String, childName As String)

    Public Delegate Sub BoolValueHandler(sender As Object, e As Boolean)

    Public Delegate Sub AddGrandchildTreeNodeHandler(tree As TreeView, folderName As String, childName As String, grandchildName As String)

    Public Delegate Sub ObjectTextHandler(sender As Object, msg As String)

    ''' <summary>
    ''' AddMessageRow adds these strings as sub-items 1 to 7, in this order, after the row number. A
    ''' SortColumn of 3 therefore sorts by receivers.
    ''' </summary>
    Public Delegate Sub AddMessageRowHandler(list As ListView, attachmentCount As String, sender As String, receivers As String, subject As String, sentDate As String, uid As String, folderName As String)

    Public Delegate Sub BoolStateHandler(sender As Object, e As Boolean)

End Class
