Partial Public Class MailDownloadForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents AttachmentPanel As System.Windows.Forms.Panel
    Friend WithEvents DownloadAttachmentsCheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Each delegate's signature must match the method it wraps. These pass a control plus text, in
    ''' this parameter order.
    ''' </summary>
    Public Delegate Sub SetStatusItemTextHandler(stbar As StatusStrip, i As Integer, msg As String)

    Public Delegate Sub AddTreeNodeHandler(temp_treeview As TreeView, result As String)

    Public Delegate Sub AddChildTreeNodeHandler(temp_treeview As TreeView, result As String, result2 As String)

    Public Delegate Sub BoolValueHandler(sender As Object, e As Boolean)

    Public Delegate Sub AddGrandchildTreeNodeHandler(temp_treeview As TreeView, result As String, result2 As String, result3 As String)

    Public Delegate Sub ObjectTextHandler(sender As Object, msg As String)

    ''' <summary>
    ''' Takes the ListView and then seven strings. Every caller must supply all seven values in this
    ''' same order.
    ''' </summary>
    Public Delegate Sub AddMessageRowHandler(obj_listview As ListView, result As String, result2 As String, result3 As String, result4 As String, result5 As String, result6 As String, result7 As String)

    Public Delegate Sub BoolStateHandler(sender As Object, e As Boolean)

End Class
