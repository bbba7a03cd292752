<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MailDownloadForm
    Inherits System.Windows.Forms.Form

    Private _runStarted As Object
    Private _currentFolder As Object
    Private _keywordSeparator As String
    Private _keywords As String()
    Private _savePath As String
    Private _isFinished As Boolean
    Private _folderNames As List(Of String)
    Private _loadThread As System.Threading.Thread
    Friend _cancelRequested As Boolean
    Private _messageRows As List(Of String())
    Private _emptyText As String
    Private _searchQuery As String
    Private _isDownloading As Boolean
    Private _lastSelectedItem As Object
    Private _pendingItem As Object
    Private _imapClient As ImapX.ImapClient
    Private _progressForm As ProgressForm
    Private _isConnected As Boolean
    Private _isAuthenticated As Boolean
    Private _isDisconnected As Boolean
    Private _statusText As String
    Private _emailFilter As String
    Private _attachmentFolder As String
    Private _progressState As Object
    Private _attachmentCounter As Integer
    Private _maxMessages As Integer
    Private _currentFolderLabel As String
    Private _attachmentCount As Integer
    Private _messageCache As Dictionary(Of String, ImapX.Message)
    Private _downloadAttempts As Integer
    Private _remainingQuota As Integer
    Private _failedCount As Integer
    Private _checkedMessageKeys As List(Of String)
    Private _currentTotal As Object
    Private _exportPath As String
    Private _duplicateFolderCount As Integer
    Private _currentMessageKey As String
    Private _downloadAllChecked As Object
    Private _downloadByTypeChecked As Object
    Private _exportSendersChecked As Object
    Private _isFirstRun As Boolean
    Private _excludedFilters As List(Of String)
    Private _folderPerSender As Boolean
    Private _folderPerSenderAndDate As Boolean
    Private _isEmailOnly As Boolean
    Private _basePath As String
    Private _attachments As List(Of ImapX.Attachment)
    Private _messageId As String
    Private _emailAddress As String
    Private _queuedFolders As List(Of String)
    Private _isSelectAll As Boolean
    Private _folderBrowser As System.Windows.Forms.FolderBrowserDialog
    Private _isExpanded As Boolean
    Private _isRefreshing As Boolean
    Private _isClosing As Boolean
    Private _downloadJob As DownloadJob
    Private _dateFormat As String

    Private _components As System.ComponentModel.IContainer

    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents executeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents exitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstMails As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUnique As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblProcess As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnGetFolders As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents btnRefreshFolder As System.Windows.Forms.Button
    Friend WithEvents btnUnSelAllFolder As System.Windows.Forms.Button
    Friend WithEvents btnSelAllFolder As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSaveOption As System.Windows.Forms.Panel
    Friend WithEvents TabControlDownload As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnOptionCancel As System.Windows.Forms.Button
    Friend WithEvents SavBtn As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnClearEmails As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSaveOption As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblAttachEmail As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblAttachment As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlAttachCounterShow As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents attachCounter As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblAttachmentCOunter As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents blnClose As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DateTimeFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents checkTo As System.Windows.Forms.CheckBox
    Friend WithEvents checkFrom As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimeTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSaveLogin As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl4 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl5 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents chkEmailWise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtLogin As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripAllAttachment As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pnlSelect As System.Windows.Forms.Panel
    Friend WithEvents TabControl6 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents chkUnSelectAttach As System.Windows.Forms.CheckBox
    Friend WithEvents chkAttach As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents lstExtensionList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAllAdd As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstDownloadExtension As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents btnAddExtension As System.Windows.Forms.Button
    Friend WithEvents chkApplyFilter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuActivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartListingToolStripStartListing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuIClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StartDownloadToolStripMenuIDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuDeleteSaveids As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents lstQuery As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCancelSelect As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkDownloadAttachments As System.Windows.Forms.CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    ' LoadSettings reads these before InitializeView runs, so they are set once for the class.
    Shared Sub New()
        AppDataDirectory = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName)
        AccountSeparators = {UiText.AccountSeparator()}
        CredentialSeparator = {UiText.CredentialSeparatorText()}
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlSaveOption = New System.Windows.Forms.Panel()
        Me.lstMails = New System.Windows.Forms.ListView()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.chkSaveLogin = New System.Windows.Forms.CheckBox()
        Me.btnGetFolders = New System.Windows.Forms.Button()
        Me.blnClose = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.btnSelAllFolder = New System.Windows.Forms.Button()
        Me.btnUnSelAllFolder = New System.Windows.Forms.Button()
        Me.btnRefreshFolder = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lstQuery = New System.Windows.Forms.ListView()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblProcess = New System.Windows.Forms.Label()
        Me.chkAttach = New System.Windows.Forms.CheckBox()
        Me.chkApplyFilter = New System.Windows.Forms.CheckBox()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.chkEmailWise = New System.Windows.Forms.CheckBox()
        Me.checkFrom = New System.Windows.Forms.CheckBox()
        Me.DateTimeFrom = New System.Windows.Forms.DateTimePicker()
        Me.checkTo = New System.Windows.Forms.CheckBox()
        Me.DateTimeTo = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.SavBtn = New System.Windows.Forms.Button()
        Me.btnOptionCancel = New System.Windows.Forms.Button()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.btnSaveOption = New System.Windows.Forms.ToolStripButton()
        Me.Button1 = New System.Windows.Forms.ToolStripButton()
        Me.btnClearEmails = New System.Windows.Forms.ToolStripButton()
        Me.btnLog = New System.Windows.Forms.ToolStripButton()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblAttachEmail = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblAttachment = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SuspendLayout()
        '
        'MenuStrip1, ToolStrip1, StatusStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Text = "Tools"
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuFilter})
        Me.ToolStripMenuFilter.Text = "Filter list..."
        Me.HelpToolStripMenuItem.Text = "Help"
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.AboutToolStripMenuItem})
        Me.ToolStripMenuItem1.Text = "Homepage"
        Me.AboutToolStripMenuItem.Text = "Support"
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSaveOption, Me.Button1, Me.btnClearEmails, Me.btnLog})
        Me.btnSaveOption.Text = "Download..."
        Me.Button1.Text = "Attachment types..."
        Me.btnClearEmails.Text = "Clear list"
        Me.btnLog.Text = "Log"
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel4, Me.lblAttachEmail, Me.ToolStripStatusLabel5, Me.lblAttachment})
        Me.ToolStripStatusLabel1.Text = "Not connected"
        Me.ToolStripStatusLabel4.Text = "Mails with attachments:"
        Me.lblAttachEmail.Text = "0"
        Me.ToolStripStatusLabel5.Text = "Attachments:"
        Me.lblAttachment.Text = "0"
        '
        'Panel1: the account, the folder tree and the scan
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Width = 260
        '
        'pnlSaveOption: the download options, shown by btnSaveOption
        '
        Me.pnlSaveOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSaveOption.Location = New System.Drawing.Point(300, 80)
        Me.pnlSaveOption.Size = New System.Drawing.Size(402, 246)
        Me.pnlSaveOption.Visible = False
        Me.label1.Name = "label1"
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Size = New System.Drawing.Size(240, 16)
        Me.label1.Text = "User"
        Me.Panel1.Controls.Add(Me.label1)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Location = New System.Drawing.Point(8, 26)
        Me.txtLogin.Size = New System.Drawing.Size(240, 21)
        Me.Panel1.Controls.Add(Me.txtLogin)
        Me.label2.Name = "label2"
        Me.label2.Location = New System.Drawing.Point(8, 52)
        Me.label2.Size = New System.Drawing.Size(240, 16)
        Me.label2.Text = "Password"
        Me.Panel1.Controls.Add(Me.label2)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Location = New System.Drawing.Point(8, 70)
        Me.txtPassword.Size = New System.Drawing.Size(240, 20)
        Me.Panel1.Controls.Add(Me.txtPassword)
        Me.chkSaveLogin.Name = "chkSaveLogin"
        Me.chkSaveLogin.Location = New System.Drawing.Point(8, 96)
        Me.chkSaveLogin.Size = New System.Drawing.Size(240, 20)
        Me.chkSaveLogin.Text = "Save login"
        Me.Panel1.Controls.Add(Me.chkSaveLogin)
        Me.btnGetFolders.Name = "btnGetFolders"
        Me.btnGetFolders.Location = New System.Drawing.Point(8, 120)
        Me.btnGetFolders.Size = New System.Drawing.Size(116, 26)
        Me.btnGetFolders.Text = "Connect"
        Me.Panel1.Controls.Add(Me.btnGetFolders)
        Me.blnClose.Name = "blnClose"
        Me.blnClose.Location = New System.Drawing.Point(132, 120)
        Me.blnClose.Size = New System.Drawing.Size(116, 26)
        Me.blnClose.Text = "Disconnect"
        Me.Panel1.Controls.Add(Me.blnClose)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Location = New System.Drawing.Point(8, 152)
        Me.TreeView1.Size = New System.Drawing.Size(240, 280)
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.btnSelAllFolder.Name = "btnSelAllFolder"
        Me.btnSelAllFolder.Location = New System.Drawing.Point(8, 438)
        Me.btnSelAllFolder.Size = New System.Drawing.Size(76, 26)
        Me.btnSelAllFolder.Text = "All"
        Me.Panel1.Controls.Add(Me.btnSelAllFolder)
        Me.btnUnSelAllFolder.Name = "btnUnSelAllFolder"
        Me.btnUnSelAllFolder.Location = New System.Drawing.Point(90, 438)
        Me.btnUnSelAllFolder.Size = New System.Drawing.Size(76, 26)
        Me.btnUnSelAllFolder.Text = "None"
        Me.Panel1.Controls.Add(Me.btnUnSelAllFolder)
        Me.btnRefreshFolder.Name = "btnRefreshFolder"
        Me.btnRefreshFolder.Location = New System.Drawing.Point(172, 438)
        Me.btnRefreshFolder.Size = New System.Drawing.Size(76, 26)
        Me.btnRefreshFolder.Text = "Refresh"
        Me.Panel1.Controls.Add(Me.btnRefreshFolder)
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(8, 470)
        Me.Label17.Size = New System.Drawing.Size(240, 16)
        Me.Label17.Text = "Keywords"
        Me.Panel1.Controls.Add(Me.Label17)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Location = New System.Drawing.Point(8, 488)
        Me.txtFilter.Size = New System.Drawing.Size(240, 20)
        Me.Panel1.Controls.Add(Me.txtFilter)
        Me.lstQuery.Name = "lstQuery"
        Me.lstQuery.Location = New System.Drawing.Point(8, 514)
        Me.lstQuery.Size = New System.Drawing.Size(240, 40)
        Me.Panel1.Controls.Add(Me.lstQuery)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Location = New System.Drawing.Point(8, 560)
        Me.btnStart.Size = New System.Drawing.Size(160, 30)
        Me.btnStart.Text = "Scan"
        Me.Panel1.Controls.Add(Me.btnStart)
        Me.lblProcess.Name = "lblProcess"
        Me.lblProcess.Location = New System.Drawing.Point(176, 566)
        Me.lblProcess.Size = New System.Drawing.Size(72, 20)
        Me.lblProcess.Text = "0"
        Me.Panel1.Controls.Add(Me.lblProcess)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Location = New System.Drawing.Point(10, 10)
        Me.chkAttach.Size = New System.Drawing.Size(380, 20)
        Me.chkAttach.Text = "Download all attachments"
        Me.pnlSaveOption.Controls.Add(Me.chkAttach)
        Me.chkApplyFilter.Name = "chkApplyFilter"
        Me.chkApplyFilter.Location = New System.Drawing.Point(10, 34)
        Me.chkApplyFilter.Size = New System.Drawing.Size(380, 20)
        Me.chkApplyFilter.Text = "Download only the chosen types"
        Me.pnlSaveOption.Controls.Add(Me.chkApplyFilter)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Location = New System.Drawing.Point(10, 58)
        Me.chkEmail.Size = New System.Drawing.Size(380, 20)
        Me.chkEmail.Text = "Export the senders to a file"
        Me.pnlSaveOption.Controls.Add(Me.chkEmail)
        Me.chkEmailWise.Name = "chkEmailWise"
        Me.chkEmailWise.Location = New System.Drawing.Point(10, 82)
        Me.chkEmailWise.Size = New System.Drawing.Size(380, 20)
        Me.chkEmailWise.Text = "A folder per sender (else per sender and date)"
        Me.pnlSaveOption.Controls.Add(Me.chkEmailWise)
        Me.checkFrom.Name = "checkFrom"
        Me.checkFrom.Location = New System.Drawing.Point(10, 112)
        Me.checkFrom.Size = New System.Drawing.Size(60, 20)
        Me.checkFrom.Text = "From"
        Me.pnlSaveOption.Controls.Add(Me.checkFrom)
        Me.DateTimeFrom.Name = "DateTimeFrom"
        Me.DateTimeFrom.Location = New System.Drawing.Point(74, 110)
        Me.DateTimeFrom.Size = New System.Drawing.Size(200, 20)
        Me.pnlSaveOption.Controls.Add(Me.DateTimeFrom)
        Me.checkTo.Name = "checkTo"
        Me.checkTo.Location = New System.Drawing.Point(10, 140)
        Me.checkTo.Size = New System.Drawing.Size(60, 20)
        Me.checkTo.Text = "To"
        Me.pnlSaveOption.Controls.Add(Me.checkTo)
        Me.DateTimeTo.Name = "DateTimeTo"
        Me.DateTimeTo.Location = New System.Drawing.Point(74, 138)
        Me.DateTimeTo.Size = New System.Drawing.Size(200, 20)
        Me.pnlSaveOption.Controls.Add(Me.DateTimeTo)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(10, 172)
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.Text = "Save to"
        Me.pnlSaveOption.Controls.Add(Me.Label3)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Location = New System.Drawing.Point(74, 170)
        Me.txtPath.Size = New System.Drawing.Size(270, 20)
        Me.pnlSaveOption.Controls.Add(Me.txtPath)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Location = New System.Drawing.Point(350, 168)
        Me.btnBrowse.Size = New System.Drawing.Size(40, 24)
        Me.btnBrowse.Text = "..."
        Me.pnlSaveOption.Controls.Add(Me.btnBrowse)
        Me.SavBtn.Name = "SavBtn"
        Me.SavBtn.Location = New System.Drawing.Point(196, 206)
        Me.SavBtn.Size = New System.Drawing.Size(94, 28)
        Me.SavBtn.Text = "Start"
        Me.pnlSaveOption.Controls.Add(Me.SavBtn)
        Me.btnOptionCancel.Name = "btnOptionCancel"
        Me.btnOptionCancel.Location = New System.Drawing.Point(296, 206)
        Me.btnOptionCancel.Size = New System.Drawing.Size(94, 28)
        Me.btnOptionCancel.Text = "Cancel"
        Me.pnlSaveOption.Controls.Add(Me.btnOptionCancel)
        Me.txtPassword.PasswordChar = "*"c
        Me.TreeView1.CheckBoxes = True
        Me.chkAttach.Checked = True
        Me.lstQuery.View = System.Windows.Forms.View.List
        Me.lstQuery.Items.Add("All mail")
        '
        'lstMails: one checked row a mail with attachments
        '
        Me.lstMails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader12})
        Me.ColumnHeader1.Text = "#"
        Me.ColumnHeader1.Width = 40
        Me.ColumnHeader2.Text = "Attachments"
        Me.ColumnHeader2.Width = 80
        Me.ColumnHeader3.Text = "From"
        Me.ColumnHeader3.Width = 150
        Me.ColumnHeader4.Text = "To"
        Me.ColumnHeader4.Width = 150
        Me.ColumnHeader5.Text = "Subject"
        Me.ColumnHeader5.Width = 180
        Me.ColumnHeader6.Text = "Date"
        Me.ColumnHeader6.Width = 130
        Me.ColumnHeader7.Text = "UId"
        Me.ColumnHeader7.Width = 50
        Me.ColumnHeader12.Text = "Folder"
        Me.ColumnHeader12.Width = 100
        Me.lstMails.CheckBoxes = True
        Me.lstMails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMails.FullRowSelect = True
        Me.lstMails.View = System.Windows.Forms.View.Details
        '
        'MailDownloadForm
        '
        Me.ClientSize = New System.Drawing.Size(1100, 680)
        Me.Controls.Add(Me.pnlSaveOption)
        Me.Controls.Add(Me.lstMails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MailDownloadForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mail attachments"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
