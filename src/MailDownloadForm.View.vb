Partial Public Class MailDownloadForm

    Public Function GetUserComboBox() As ComboBox
        Return txtLogin
    End Function

    Public Function GetPasswordTextBox() As TextBox
        Return txtPassword
    End Function

    Public Function GetKeywordsTextBox() As TextBox
        Return txtFilter
    End Function

    Public Function GetFolderTreeView() As TreeView
        Return TreeView1
    End Function

    Public Function GetMessagesList() As ListView
        Return lstMails
    End Function

    Public Function GetStartDatePicker() As DateTimePicker
        Return DateTimeFrom
    End Function

    Public Function GetEndDatePicker() As DateTimePicker
        Return DateTimeTo
    End Function

    Public Function GetFromDateCheckBox() As CheckBox
        Return checkFrom
    End Function

    Public Function GetToDateCheckBox() As CheckBox
        Return checkTo
    End Function

    Public Function GetDownloadAllCheckBox() As CheckBox
        Return chkAttach
    End Function

    Public Function GetDownloadByTypeCheckBox() As CheckBox
        Return chkApplyFilter
    End Function

    Public Function GetExportSendersCheckBox() As CheckBox
        Return chkEmail
    End Function

    Public Function GetPathTextBox() As TextBox
        Return txtPath
    End Function

    Public Function GetQueryListView() As ListView
        Return lstQuery
    End Function

    Public Function GetDownloadExtensionList() As ListView
        Return MainWindow.GetOptionsForm().DownloadExtensionList
    End Function

    Public Function GetSaveOptionPanel() As Panel
        Return pnlSaveOption
    End Function

    Public Function GetMailCountLabel() As ToolStripStatusLabel
        Return lblAttachEmail
    End Function

    Public Function GetAttachmentCountLabel() As ToolStripStatusLabel
        Return lblAttachment
    End Function

    Public Function GetSavedCountLabel() As Label
        Return lblProcess
    End Function

    Public Function GetConnectionStatusLabel() As ToolStripStatusLabel
        Return ToolStripStatusLabel1
    End Function

    Private _columnSorter As New ListViewItemComparer()

    Private Sub InitializeView()
        _searchQuery = UiText.DefaultSearchQuery()
        _keywordSeparator = UiText.Comma()
        _folderNames = New List(Of String)
        _messageRows = New List(Of String())
        _messageCache = New Dictionary(Of String, ImapX.Message)
        _checkedMessageKeys = New List(Of String)
        _excludedFilters = New List(Of String)
        _folderBrowser = New FolderBrowserDialog()
        _folderBrowser.SelectedPath = GetPathTextBox().Text
        SelectedExtensions = New List(Of String)
        SharedMessageRows = New List(Of String())

        AddHandler btnStart.Click, AddressOf OnScanClick
        AddHandler btnGetFolders.Click, AddressOf OnRefreshClick
        AddHandler btnRefreshFolder.Click, AddressOf OnRefreshClick
        AddHandler btnSelAllFolder.Click, AddressOf OnSelectAllFoldersClick
        AddHandler btnUnSelAllFolder.Click, AddressOf OnClearCheckedClick
        AddHandler blnClose.Click, AddressOf OnDisconnectClick
        AddHandler btnSaveOption.Click, AddressOf OnSaveOptionClick
        AddHandler SavBtn.Click, AddressOf OnStartButtonClick
        AddHandler btnOptionCancel.Click, AddressOf OnOptionCancelClick
        AddHandler btnBrowse.Click, AddressOf OnBrowseClick
        AddHandler txtPath.TextChanged, AddressOf OnPathChanged
        AddHandler btnClearEmails.Click, AddressOf OnClearListClick
        AddHandler Button1.Click, AddressOf OnOptionsClick
        AddHandler ToolStripMenuFilter.Click, AddressOf OnFilterClick
        AddHandler btnLog.Click, AddressOf OnLogClick
        AddHandler ToolStripMenuItem1.Click, AddressOf OnHomepageClick
        AddHandler AboutToolStripMenuItem.Click, AddressOf OpenSupportLink
        AddHandler txtLogin.SelectedIndexChanged, AddressOf LoadSelectedAccount
        AddHandler lstMails.ColumnClick, AddressOf OnColumnClick
    End Sub

    ''' <summary>
    ''' The scan starts once the progress dialog is up, so the worker always has a dialog to update
    ''' and to close.
    ''' </summary>
    Private Sub OnScanClick(sender As Object, e As EventArgs)
        _cancelRequested = False
        _loadThread = New System.Threading.Thread(AddressOf ScanCheckedFolders)
        BeginInvoke(New MethodInvoker(AddressOf _loadThread.Start))
        OpenConnectionDialog()
    End Sub

    Private Sub OnSaveOptionClick(sender As Object, e As EventArgs)
        GetSaveOptionPanel().Visible = True
        GetSaveOptionPanel().BringToFront()
    End Sub

    Private Sub OnOptionCancelClick(sender As Object, e As EventArgs)
        GetSaveOptionPanel().Visible = False
    End Sub

    Private Sub OnBrowseClick(sender As Object, e As EventArgs)
        If _folderBrowser.ShowDialog() = DialogResult.OK Then GetPathTextBox().Text = _folderBrowser.SelectedPath
    End Sub

    Private Sub OnPathChanged(sender As Object, e As EventArgs)
        _folderBrowser.SelectedPath = GetPathTextBox().Text
    End Sub

    Private Sub OnFilterClick(sender As Object, e As EventArgs)
        MainWindow.GetFilterForm().ShowDialog()
    End Sub

    Private Sub OnLogClick(sender As Object, e As EventArgs)
        Using log As New LogViewerForm()
            log.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' A second click on the same column reverses the order. The sorter is taken off after sorting,
    ''' so rows added later are appended and keep their sub-items in their own row.
    ''' </summary>
    Private Sub OnColumnClick(sender As Object, e As ColumnClickEventArgs)
        If _columnSorter.SortColumn = e.Column AndAlso _columnSorter.SortDirection = SortOrder.Ascending Then
            _columnSorter.SortDirection = SortOrder.Descending
        Else
            _columnSorter.SetSortColumn(e.Column)
            _columnSorter.SortDirection = SortOrder.Ascending
        End If
        GetMessagesList().ListViewItemSorter = _columnSorter
        GetMessagesList().Sort()
        GetMessagesList().ListViewItemSorter = Nothing
    End Sub

    Public Sub AddMessageRow(list As ListView, attachmentCount As String, sender As String, receivers As String, subject As String, sentDate As String, uid As String, folderName As String)
        If list.InvokeRequired Then
            list.Invoke(New AddMessageRowHandler(AddressOf AddMessageRow), New Object() {list, attachmentCount, sender, receivers, subject, sentDate, uid, folderName})
        Else
            ' The row is keyed as _messageCache is; BuildDownloadPath looks the row up by that key.
            Dim row As ListViewItem = list.Items.Add(MessageKey(folderName, uid), (list.Items.Count + 1).ToString, 0)
            row.SubItems.AddRange(New String() {attachmentCount, sender, receivers, subject, sentDate, uid, folderName})
            row.Checked = True
            GetAttachmentCountLabel().Text = (Convert.ToInt32(GetAttachmentCountLabel().Text) + Convert.ToInt32(attachmentCount)).ToString
        End If
    End Sub

    ''' <summary>
    ''' A listed mail's key in _messageCache and the list: its folder and UId, since UIds repeat
    ''' across folders.
    ''' </summary>
    Private Function MessageKey(folderName As String, uid As String) As String
        Return folderName & UiText.Slash() & uid
    End Function

    Public Sub UpdateProgressText()
        _progressForm.TitleLabel.Text = _statusText
    End Sub

    ''' <summary>
    ''' Under Mono a closed dialog loses its window handle, and the next run's worker reaches its
    ''' dialog through Invoke before ShowProgressDialog shows it, so the next dialog is made ready
    ''' here.
    ''' </summary>
    Public Sub CloseProgressDialog()
        _progressForm.Close()
        _progressForm = New ProgressForm()
        Dim handle As IntPtr = _progressForm.Handle
    End Sub

    Public Sub ShowProgressDialog()
        _progressForm.ShowDialog()
    End Sub

    Public Sub SetStatusItemText(stbar As StatusStrip, i As Integer, msg As String)
        If stbar.InvokeRequired Then
            stbar.Invoke(New SetStatusItemTextHandler(AddressOf SetStatusItemText), New Object() {stbar, i, msg})
        Else
            stbar.Items(i).Text = msg
        End If
    End Sub

    Public Sub AddTreeNode(tree As TreeView, folderName As String)
        If tree.InvokeRequired Then
            tree.Invoke(New AddTreeNodeHandler(AddressOf AddTreeNode), New Object() {tree, folderName})
        Else
            tree.Nodes.Add(folderName, folderName)
        End If
    End Sub

    Public Sub AddChildTreeNode(tree As TreeView, folderName As String, childName As String)
        If tree.InvokeRequired Then
            tree.Invoke(New AddChildTreeNodeHandler(AddressOf AddChildTreeNode), New Object() {tree, folderName, childName})
        Else
            tree.Nodes(folderName).Nodes.Add(childName, childName)
        End If
    End Sub

    Public Sub AddGrandchildTreeNode(tree As TreeView, folderName As String, childName As String, grandchildName As String)
        If tree.InvokeRequired Then
            tree.Invoke(New AddGrandchildTreeNodeHandler(AddressOf AddGrandchildTreeNode), New Object() {tree, folderName, childName, grandchildName})
        Else
            tree.Nodes(folderName).Nodes(childName).Nodes.Add(grandchildName, grandchildName)
        End If
    End Sub

    Private Sub StartLoadingFolders()
        Dim loader As New System.Threading.Thread(AddressOf LoadFolders)
        loader.Start()
    End Sub

    ''' <summary>
    ''' Connects and logs in with the same client that ScanCheckedFolders uses, saves the account
    ''' when asked and not saved yet, and lists the server's folders three levels deep. Each node's
    ''' Name is the folder's own name, which ScanCheckedFolders looks the folder up by.
    ''' </summary>
    Private Sub LoadFolders()
        Try
            If _imapClient Is Nothing Then _imapClient = New ImapX.ImapClient(UiText.ImapHost(), 993, True, True)
            If Not _imapClient.IsConnected Then _imapClient.Connect()
            If Not _imapClient.IsAuthenticated AndAlso Not _imapClient.Login(GetUserComboBox().Text, GetPasswordTextBox().Text) Then
                MsgBox(UiText.UnableToConnect())
                Return
            End If
            SetStatusItemText(StatusStrip1, 0, UiText.LoginSucceeded())
            If chkSaveLogin.Checked Then
                Dim accountsPath As String = AppDataDirectory & UiText.AccountsFile()
                Dim savedAccounts() As String = If(System.IO.File.Exists(accountsPath), System.IO.File.ReadAllText(accountsPath).Split(AccountSeparators, StringSplitOptions.RemoveEmptyEntries), New String() {})
                ' A user name already in the file is not written again, so each user has one
                ' position there, the one LoadSelectedAccount reads by the combo's index.
                If Not savedAccounts.Any(Function(account) account.Split(CredentialSeparator, StringSplitOptions.None)(0) = GetUserComboBox().Text) Then
                    System.IO.Directory.CreateDirectory(AppDataDirectory)
                    System.IO.File.AppendAllText(accountsPath, GetUserComboBox().Text & UiText.CredentialSeparatorText() & GetPasswordTextBox().Text & UiText.AccountSeparator())
                End If
            End If
            GetFolderTreeView().Invoke(New MethodInvoker(AddressOf GetFolderTreeView().Nodes.Clear))
            For Each folder As ImapX.Folder In _imapClient.Folders
                AddTreeNode(GetFolderTreeView(), folder.Name)
                For Each child As ImapX.Folder In folder.SubFolders
                    AddChildTreeNode(GetFolderTreeView(), folder.Name, child.Name)
                    For Each grandchild As ImapX.Folder In child.SubFolders
                        AddGrandchildTreeNode(GetFolderTreeView(), folder.Name, child.Name, grandchild.Name)
                    Next
                Next
            Next
        Catch ex As Exception
            MsgBox(UiText.UnableToConnect())
        End Try
    End Sub

    ''' <summary>
    ''' Brings the window back to the disconnected state: the closed session's folders go.
    ''' </summary>
    Private Sub ClearFolderTree()
        GetFolderTreeView().Nodes.Clear()
    End Sub

    Private Sub ResetState()
        _isDownloading = False
    End Sub

    ''' <summary>
    ''' True when the address contains one of the include entries (or there is none) and none of the
    ''' exclude entries, ignoring case.
    ''' </summary>
    Public Function SenderFilterMatches(address As String, includeEntries() As String, excludeEntries() As String) As Boolean
        Dim matches As Func(Of String, Boolean) = Function(entry) address.IndexOf(entry, StringComparison.OrdinalIgnoreCase) >= 0
        Return (includeEntries.Length = 0 OrElse includeEntries.Any(matches)) AndAlso Not excludeEntries.Any(matches)
    End Function
End Class
