' Scans the IMAP folders checked in the tree, caches each message that has attachments, lists it
' in the messages list, and later saves attachments from that cache according to the date
' checkboxes. ScanCheckedFolders connects and logs in with ImapX, then searches each checked
' folder down to three tree levels. It passes each result array to DownloadMessages, which fetches
' every message and hands it to SaveMessage to be cached and listed. CollectCheckedMessageKeys,
' BuildDownloadPath and the date filters later read the listed rows and the cache back by key or
' position. The scan can run off the UI thread, so progress updates go through Invoke on the
' progress form whenever InvokeRequired is true.
Imports System.IO
Imports ImapX
Imports ImapX.Enums
Imports System.Text.RegularExpressions

Partial Public Class MailDownloadForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Folder holding the accounts file. HandleFormLoad calls LoadSettings only when the folder
    ''' exists, and both account loaders join UiText.AccountsFile() onto it with plain
    ''' concatenation, adding no separator.
    ''' </summary>
    Public Shared AppDataDirectory As String
    ''' <summary>
    ''' Splits the accounts file into one record per account in LoadSettings. LoadSelectedAccount
    ''' builds its own one-element array from UiText.AccountSeparator() and does not use this field.
    ''' </summary>
    Public Shared AccountSeparators As String()
    ''' <summary>
    ''' Splits one account record into the user name at index 0 and the password at index 1.
    ''' </summary>
    Public Shared CredentialSeparator As String()
    ''' <summary>
    ''' Filled by CollectSelectedExtensions, which clears it whenever ExtensionsApplied is False.
    ''' </summary>
    Public Shared SelectedExtensions As List(Of String)
    Public Shared ExtensionsApplied As Boolean
    ''' <summary>
    ''' Emptied at the start of every RunDateFilteredDownload.
    ''' </summary>
    Public Shared SharedMessageRows As List(Of String())
    ''' <summary>
    ''' True only while RunDateFilteredDownload's loop runs. It switches UpdateProgressValue to its
    ''' shorter scanning text.
    ''' </summary>
    Public Shared SuppressPrompts As Boolean
    ''' <summary>
    ''' SaveMessage resets this and ExportCancelled to False before each StartDownload call.
    ''' </summary>
    Public Shared ExportFullRows As Boolean
    Public Shared ExportCancelled As Boolean

    ''' <summary>
    ''' Runs one whole scan. It returns early on a failed login or when no node is checked, but the
    ''' Finally block still closes the progress dialog on every path. It shows the done box unless
    ''' _isFinished was already True, and leaves _isFinished True afterwards.
    ''' </summary>
    Public Sub ScanCheckedFolders()
        Dim SearchText As Boolean
        Dim boxCount As Long
        Dim folderName As String
        Dim MessageList() As Message
        Dim FoundFolder As Boolean
        Try            'Try To open IMAP an ACCESS IT.
            ' Per-run state is reset here. _downloadAttempts and _messageCache are not reset, so
            ' they build up across runs; clearing the list empties _messageCache.
            _folderNames.Clear()
            _failedCount = 0
            _lastSelectedItem = 0
            _pendingItem = 0
            ' The client is built once and reused across runs. HandleFormClosing sets it to
            ' Nothing after logging out, so the next scan builds a fresh one. Port 993 is the
            ' standard port for IMAP over TLS.
            If _imapClient Is Nothing Then _imapClient = New ImapClient(UiText.ImapHost(), 993, True, True)
            _runStarted = True
            _isFinished = False
            SearchText = False
            ' Connect and Login are each skipped when the client already reports that state, so a
            ' second scan reuses the open session. A False result from Connect shows nothing here.
            If Not _imapClient.IsConnected Then
                If _imapClient.Connect() Then
                    _statusText = UiText.ConnectedToServer()
                    ' The status text reaches the progress form only when Invoke is needed. On the
                    ' UI thread, _statusText is set but not pushed to the form.
                    If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressText))
                End If
            End If


            If Not _imapClient.IsAuthenticated Then
                Try
                    ' Credentials come straight from the user combo and the password box. A False
                    ' result and an exception both show the same box and end the scan, and the
                    ' Finally block still runs.
                    If _imapClient.Login(GetUserComboBox().Text, GetPasswordTextBox().Text) Then
                        _statusText = UiText.LoginSucceeded()
                        If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressText))
                    Else
                        MsgBox(UiText.UnableToConnect())
                        Return
                    End If
                Catch loginEx As Exception
                    MsgBox(UiText.UnableToConnect())
                    Return
                End Try
            End If

            ' Search below fetches with MessageFetchMode.None. DownloadMessages then calls
            ' Download with MessageFetchMode.ClientDefault, which takes its parts from this
            ' setting: headers, body structure and attachments.
            _imapClient.Behavior.MessageFetchMode = MessageFetchMode.Headers Or MessageFetchMode.BodyStructure Or MessageFetchMode.Attachments
            _imapClient.Behavior.ExamineFolders = False
            boxCount = 1
            ' The keywords are split only when more than 3 characters are typed. _keywordSeparator
            ' is used as the regex pattern. With shorter input, _keywords keeps its earlier value.
            If GetKeywordsTextBox().Text.Length > 3 Then _keywords = Regex.Split(GetKeywordsTextBox().Text, _keywordSeparator)

            folderName = UiText.Blank()

            MessageList = Nothing
            FoundFolder = False

            ' Only three tree levels are searched. Top nodes are opened by name, children as
            ' SubFolders of their top node, and grandchildren one level deeper, so checked nodes
            ' below that are ignored. Each node's Name, not its Text, must hold the IMAP folder
            ' name. Every folder uses the same _searchQuery.
            For Each node As System.Windows.Forms.TreeNode In GetFolderTreeView().Nodes
                ' Cancel is checked before each top node and each child node, and before each
                ' message inside DownloadMessages. It is not checked between grandchildren.
                If _cancelRequested Then
                    Exit For
                End If
                ' An exception that escapes the inner handlers for this node is shown in a box,
                ' and the loop moves on to the next top node.
                Try
                    If node.Checked Then
                        FoundFolder = True
                        Try
                            ' _maxMessages takes the number of matches. UpdateProgressLabel then
                            ' uses it as the progress bar maximum before the messages are handled.
                            MessageList = _imapClient.Folders(node.Name).Search(_searchQuery, MessageFetchMode.None, -1)
                            _maxMessages = MessageList.Count()
                            If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressLabel)) Else UpdateProgressLabel()
                            folderName = node.Name
                            DownloadMessages(MessageList, folderName)
                        Catch folderEx As Exception
                            Try
                                ' If the first attempt throws, the same name is tried as a
                                ' subfolder of UiText.RootFolderName(). If that also fails, the
                                ' folder is dropped without any message.
                                MessageList = _imapClient.Folders(UiText.RootFolderName()).SubFolders(node.Name).Search(_searchQuery, MessageFetchMode.None, -1)
                                _maxMessages = MessageList.Count()
                                If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressLabel)) Else UpdateProgressLabel()
                                folderName = node.Name
                                DownloadMessages(MessageList, folderName)
                            Catch rootEx As Exception

                            End Try
                        End Try
                    End If

                    ' Children are visited whether or not their parent is checked, so a checked
                    ' child under an unchecked parent is still scanned.
                    If node.Nodes.Count > 0 Then
                        For Each childNode As System.Windows.Forms.TreeNode In node.Nodes
                            If _cancelRequested Then
                                Exit For
                            End If
                            If childNode.Checked Then
                                FoundFolder = True
                                Try
                                    ' Children are looked up only under their top node's name,
                                    ' with no root-folder fallback. A failure skips the child
                                    ' silently.
                                    MessageList = _imapClient.Folders(node.Name).SubFolders(childNode.Name).Search(_searchQuery, MessageFetchMode.None, -1)
                                    _maxMessages = MessageList.Count()
                                    If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressLabel)) Else UpdateProgressLabel()
                                    folderName = childNode.Name
                                    DownloadMessages(MessageList, folderName)
                                Catch childEx As Exception

                                End Try
                            End If

                            ' A cancel during this level is noticed per message inside
                            ' DownloadMessages and again before the next child node.
                            If childNode.Nodes.Count > 0 Then
                                For Each grandchildNode As System.Windows.Forms.TreeNode In childNode.Nodes
                                    If grandchildNode.Checked Then
                                        FoundFolder = True
                                        Try
                                            MessageList = _imapClient.Folders(node.Name).SubFolders(childNode.Name).SubFolders(grandchildNode.Name).Search(_searchQuery, MessageFetchMode.None, -1)
                                            _maxMessages = MessageList.Count()
                                            If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressLabel)) Else UpdateProgressLabel()
                                            folderName = grandchildNode.Name
                                            DownloadMessages(MessageList, folderName)
                                        Catch grandchildEx As Exception

                                        End Try
                                    End If
                                Next
                            End If
                        Next
                    End If
                Catch loopEx As Exception
                    MsgBox(loopEx.ToString())
                End Try
            Next

            ' Shown only when no node at any of the three levels was checked. The Finally block
            ' still closes the progress dialog.
            If Not FoundFolder Then
                MsgBox(UiText.NoFolderSelected())
                Return
            End If

        Catch ex As Exception
            MsgBox(UiText.UnexpectedError() & ex.ToString())
        Finally
            ' Off the UI thread, CloseProgressDialog is called through Invoke. On the UI thread,
            ' the form is closed directly.
            If _progressForm.InvokeRequired Then
                _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf CloseProgressDialog))
            Else
                _progressForm.Close()
            End If

            ' _isFinished is already True when HandleFormClosing or MarkFinished set it, and then
            ' the done box is skipped. DefaultDesktopOnly shows the box on the default desktop
            ' rather than owned by this form.
            If Not _isFinished Then
                MessageBox.Show(UiText.DoneMessage(), UiText.FinishedTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End If
            _isFinished = True
        End Try
    End Sub

    ''' <summary>
    ''' Must run on the progress form's thread, so callers Invoke it when InvokeRequired is true. It
    ''' shows the current _maxMessages and sets it as the bar maximum, so it is called again
    ''' whenever _maxMessages changes.
    ''' </summary>
    Public Sub UpdateProgressLabel()
        _progressForm.MessagesLabel.Text = UiText.WorkingPrefix() & _maxMessages.ToString & UiText.AttachmentsFound()
        _progressForm.ProgressBar2.Maximum = _maxMessages

    End Sub

    ''' <summary>
    ''' The percentage is computed in Double and rounded by CInt. For example, 3 of 8 gives 37.5,
    ''' which CInt rounds to the even value 38.
    ''' </summary>
    Public Sub UpdateProgressValue()
        If Not SuppressPrompts Then
            Dim value As Integer = CInt(((CDbl(_attachmentCounter) / CDbl(_maxMessages)) * 100))
            _progressForm.MessagesLabel.Text = UiText.DonePrefix() & value.ToString & UiText.PercentComplete() & _currentFolderLabel & UiText.ProcessingText() & _attachmentCounter.ToString & UiText.OfText() & _maxMessages.ToString & UiText.AttachmentsFound()
            ' The bar takes the 1-based message counter. It stays within Maximum because both the
            ' counter and _maxMessages come from the same result array in ScanCheckedFolders.
            _progressForm.ProgressBar2.Value = _attachmentCounter
            GetSavedCountLabel().Text = _attachmentCounter.ToString
        Else
            ' This branch is used while RunDateFilteredDownload sets SuppressPrompts. The bar and
            ' the saved-count label are left untouched.
            _progressForm.MessagesLabel.Text = UiText.ScanningMessages() & _attachmentCounter.ToString & UiText.OfText() & _maxMessages.ToString & UiText.AttachmentsFound()
        End If

    End Sub

    ''' <summary>
    ''' _attachmentCounter counts messages handled in this folder, not attachments, and restarts at
    ''' 0 for each folder. A failed Download is ignored, and SaveMessage still runs with whatever
    ''' data the message already holds. Any exception for one message, including the duplicate-key
    ''' one from SaveMessage, skips only that message.
    ''' </summary>
    Public Sub DownloadMessages(ByVal msgInfo As Message(), ByVal folderName As String)
        _attachmentCounter = 0
        For Each lm As Message In msgInfo
            Try
                If _cancelRequested Then
                    Exit For
                End If

                _attachmentCounter = _attachmentCounter + 1
                _currentFolderLabel = folderName & UiText.MessageInFolder()
                If _progressForm.InvokeRequired Then _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressValue)) Else UpdateProgressValue()
                _downloadAttempts = _downloadAttempts + 1
                _statusText = UiText.Downloading()
                If _progressForm.InvokeRequired Then
                    _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressText))
                End If
                Try
                    lm.Download(MessageFetchMode.ClientDefault, False)
                Catch ex As Exception

                End Try
                SaveMessage(lm, folderName)
            Catch ew As Exception

            End Try

        Next
        ' Clears the folder part of the progress text once the folder is done or cancelled.
        _currentFolderLabel = UiText.Blank()

    End Sub

    ''' <summary>
    ''' Records only messages that have at least one attachment, keyed by MessageKey.
    ''' Dictionary.Add throws on a message already in _messageCache.
    ''' The caller's handler swallows that, so a scan again adds no second row for the message.
    ''' </summary>
    Public Sub SaveMessage(ByVal message As Message, ByVal folderName As String)

        ' i is the attachment count. Besides gating the cache, it becomes the first column of the
        ' list row.
        Dim i As Integer = message.Attachments.Count()
        _attachmentCount = 0
        If i > 0 Then
            ' The cache add comes first, so a duplicate key throws before the count label or the
            ' list changes.
            _messageCache.Add(MessageKey(folderName, message.UId.ToString), message)
            ' The label must hold an integer, or Convert.ToInt32 throws and the row is skipped. The
            ' scan runs on a worker thread, so the label is set on the list's thread.
            GetMessagesList().Invoke(New MethodInvoker(Sub() GetMailCountLabel().Text = (Convert.ToInt32(GetMailCountLabel().Text) + 1).ToString))
            _statusText = UiText.ProcessingMessage()
            If _progressForm.InvokeRequired Then
                _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressText))
            End If

            Dim strSender As String = UiText.Blank()
            System.Windows.Forms.Application.DoEvents()

            ' A message without a From gets a blank sender column.
            If message.From IsNot Nothing Then
                strSender = message.From.Address
            End If
            _statusText = UiText.FetchingHeaders()
            If _progressForm.InvokeRequired Then
                _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressText))
            End If
            System.Windows.Forms.Application.DoEvents()

            Dim strReceiver As String = UiText.Blank()
            If message.[To] IsNot Nothing Then
                ' One recipient gives the bare address. With more than one, every address but the
                ' last is followed by UiText.Comma(). For example, two recipients give "a,b".
                For p = 0 To message.[To].Count - 1
                    If p = 0 And message.[To].Count - 1 = 0 Then
                        strReceiver = message.[To].Item(p).Address
                    ElseIf message.[To].Count - 1 = p Then
                        strReceiver += message.[To].Item(p).Address
                    Else
                        strReceiver += message.[To].Item(p).Address & UiText.Comma()
                    End If
                Next
            End If


            ' CollectCheckedMessageKeys and BuildDownloadPath read sub-items 6 and 7 by fixed index.
            ' Changing the argument order here changes what they read. A message with no Date
            ' throws on .Value and is skipped.
            AddMessageRow(GetMessagesList(), i.ToString, strSender, strReceiver, message.Subject, CStr(message.[Date].Value), message.UId.ToString, folderName)

            ' With _isDownloading set, a download starts right after each listed message.
            ' _remainingQuota becomes _lastSelectedItem minus 1, and ScanCheckedFolders sets
            ' _lastSelectedItem to 0 at its start.
            If _isDownloading Then
                _remainingQuota = CInt(_lastSelectedItem - 1)
                ExportFullRows = False
                ExportCancelled = False
                _cancelRequested = False
                ' At least one of download-all, download-by-type or export-senders must be
                ' checked. Otherwise a box is shown for every listed message and nothing is
                ' downloaded.
                If Not GetDownloadAllCheckBox().Checked And Not GetDownloadByTypeCheckBox().Checked And Not GetExportSendersCheckBox().Checked Then
                    MessageBox.Show(UiText.SetupOptions())
                Else

                    StartDownload()

                    ' A _currentTotal above 20 after StartDownload sets _cancelRequested.
                    ' DownloadMessages and the folder loops then stop at their next checks.
                    If _currentTotal > 20 Then
                        _cancelRequested = True
                    End If
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns every match of UiText.EmailRegex() in str, ignoring case. An empty str leaves the
    ''' result Nothing, and On Error Resume Next turns any failure, such as a null str, into a
    ''' Nothing result too.
    ''' </summary>
    Private Function ParseAddresses(ByVal str As String) As MatchCollection

        On Error Resume Next
        Dim regexText As String = UiText.EmailRegex()
        If str.Length > 0 Then

            ParseAddresses = Regex.Matches(str, regexText, RegexOptions.IgnoreCase)
        End If
        str = UiText.Blank()
    End Function

    ''' <summary>
    ''' The save path defaults to the desktop, and the first query in the query list starts checked.
    ''' Both date pickers are capped at the moment of loading, so no later date can be picked. Saved
    ''' accounts load only when AppDataDirectory exists, and InitializeView runs in either case.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        GetPathTextBox().Text = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        _runStarted = False
        GetQueryListView().Items(0).Checked = True
        GetStartDatePicker().MaxDate = DateTime.Now
        GetEndDatePicker().MaxDate = DateTime.Now


        If Directory.Exists(AppDataDirectory) Then
            LoadSettings()
        End If
        InitializeView()
    End Sub

    ''' <summary>
    ''' The file is split into accounts by AccountSeparators, and each account into user and
    ''' password by CredentialSeparator. The last account fills the boxes. A user name already
    ''' listed is added to the combo only once.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            If File.Exists(AppDataDirectory & UiText.AccountsFile()) Then
                Dim accountsText As String = File.ReadAllText(AppDataDirectory & UiText.AccountsFile())
                Dim AllData() As String = accountsText.Split(AccountSeparators, StringSplitOptions.RemoveEmptyEntries)
                ' An empty file gives an empty AllData, so index -1 throws and the Catch leaves
                ' the boxes empty and the combo unfilled. A record without the credential
                ' separator has no rawdata(1), which throws and stops the remaining combo
                ' additions.
                Dim rawdata() As String = AllData(AllData.Length - 1).Split(CredentialSeparator, StringSplitOptions.RemoveEmptyEntries)
                GetUserComboBox().Text = rawdata(0)
                GetPasswordTextBox().Text = rawdata(1)

                For c = 0 To AllData.Length - 1
                    rawdata = AllData(c).Split(CredentialSeparator, StringSplitOptions.RemoveEmptyEntries)
                    If GetUserComboBox().Items.Contains(rawdata(0)) = False Then GetUserComboBox().Items.Add(rawdata(0))
                Next
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The file is read outside the Try, so a missing file throws out of this handler. The combo's
    ''' SelectedIndex is used as the record index, which assumes combo item i matches record i. A
    ''' SelectedIndex of -1 throws inside the Try, and the boxes stay as they were.
    ''' </summary>
    Private Sub LoadSelectedAccount(sender As Object, e As EventArgs)
        Dim AccountStr() As String = {
            UiText.AccountSeparator()
        }

        Dim accountsText As String = File.ReadAllText(AppDataDirectory & UiText.AccountsFile())
        Dim AllData() As String = accountsText.Split(AccountStr, StringSplitOptions.RemoveEmptyEntries)

        Try
            Dim inner() As String = {
                UiText.CredentialSeparatorText()
            }
            Dim rawdata() As String = AllData(GetUserComboBox().SelectedIndex).Split(inner, StringSplitOptions.RemoveEmptyEntries)
            GetUserComboBox().Text = rawdata(0)
            GetPasswordTextBox().Text = rawdata(1)

            ' Each record whose user name equals the combo's SelectedText, meaning the highlighted
            ' part of its edit box, refills both boxes, and the last match wins.
            For c = 0 To AllData.Length - 1
                rawdata = AllData(c).Split(inner, StringSplitOptions.RemoveEmptyEntries)
                If GetUserComboBox().SelectedText = rawdata(0) Then
                    GetUserComboBox().Text = rawdata(0)
                    GetPasswordTextBox().Text = rawdata(1)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Setting _isFinished keeps ScanCheckedFolders from showing its done box and makes
    ''' HandleFormClosing ask only the plain close question.
    ''' </summary>
    Private Sub MarkFinished(ByVal sender As Object, ByVal e As EventArgs)

        _isFinished = True
    End Sub

    ''' <summary>
    ''' The window is only hidden, so no FormClosing prompt runs.
    ''' </summary>
    Private Sub HideWindow(ByVal sender As Object, ByVal e As EventArgs)

        Me.Hide()

    End Sub

    Private Sub ShowWindow(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.Show()

    End Sub

    Private Sub CloseWindow(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Three cases are handled: no scan started yet, a scan started but not finished, and a
    ''' finished scan. Only the middle case ends the IMAP session, and answering No there cancels
    ''' the close. The first and last cases ask the same question.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If _runStarted = False Then
            Dim result1 As MsgBoxResult = MsgBox(UiText.ConfirmClose(), MsgBoxStyle.YesNo)
            If result1 = MsgBoxResult.No Then e.Cancel = True
        ElseIf Not _isFinished Then
            Dim result As MsgBoxResult = MsgBox(UiText.ConfirmStop(), MsgBoxStyle.YesNo)
            If result = MsgBoxResult.Yes Then
                _isFinished = True
                ' The running worker stops at its next cancel check instead of going on without a
                ' client.
                _cancelRequested = True
                If _imapClient IsNot Nothing Then
                    ' Logout and Disconnect each run only when the client reports that state.
                    ' Clearing _imapClient makes the next ScanCheckedFolders build a new client.
                    If _imapClient.IsAuthenticated Then _imapClient.Logout()
                    If _imapClient.IsConnected Then _imapClient.Disconnect()
                    _imapClient = Nothing
                End If
                Application.DoEvents()
            Else
                e.Cancel = True
            End If
        Else
            Dim result As MsgBoxResult = MsgBox(UiText.ConfirmClose(), MsgBoxStyle.YesNo)
            If result = MsgBoxResult.No Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the key SaveMessage used for _messageCache, from the folder in sub-item 7 and the
    ''' UID in sub-item 6 of each checked row. _checkedMessageKeys is not cleared here, so keys from
    ''' earlier calls stay in it.
    ''' </summary>
    Private Sub CollectCheckedMessageKeys()
        Dim listViewItem As System.Windows.Forms.ListViewItem
        For Each listViewItem In GetMessagesList().CheckedItems

            _checkedMessageKeys.Add(MessageKey(listViewItem.SubItems(7).Text, listViewItem.SubItems(6).Text))
        Next
    End Sub

    Private Sub CollectSelectedExtensions()
        ' When ExtensionsApplied is set, items are appended without a Clear. Repeated calls
        ' therefore add duplicates to SelectedExtensions.
        If ExtensionsApplied Then
            Dim lvItem As System.Windows.Forms.ListViewItem
            For Each lvItem In GetDownloadExtensionList().Items
                SelectedExtensions.Add(lvItem.Text)
            Next
        Else
            ' With ExtensionsApplied False, the list ends up empty.
            SelectedExtensions.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Applies the date filter to one cached message. With both boxes checked, it saves messages
    ''' from start to end inclusive. With only GetFromDateCheckBox, it saves those on or before
    ''' the start date. With only GetToDateCheckBox, it saves those on or after the end date.
    ''' </summary>
    Private Sub SaveMessageInRange(ByVal index As Integer)
        ' index picks a message by its position in _messageCache.Values. The date is turned into a
        ' string and parsed back, both steps using the current culture.
        Dim stringTime As String = CStr(_messageCache.Values(index).Date.Value)
        Dim msgTime As DateTime = Convert.ToDateTime(stringTime)

        'SHARE IN THE RANGE OF DATES
        If GetFromDateCheckBox().Checked And GetToDateCheckBox().Checked Then
            ' A start date later than the end date shows a box and saves nothing for this message.
            If DateTime.Compare(GetStartDatePicker().Value, GetEndDatePicker().Value) > 0 Then ' x>y >int positive, x<y return (-) negative, x=y return 0
                MsgBox(UiText.WrongDates(), MsgBoxStyle.MsgBoxSetForeground)
                Return
            ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) >= 0 And DateTime.Compare(msgTime, Convert.ToDateTime(GetEndDatePicker().Value)) <= 0 Then
                ' From.Address is read without a null check, so a cached message with no From
                ' throws out to the caller.
                DownloadMessageAttachments(index, _messageCache.Values(index).From.Address.ToString)
            ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) < 0 Then
                Return
            End If

            'SHARE BEFORE DATE
        ElseIf GetFromDateCheckBox().Checked Then
            ' Messages at or before the start picker's Value are saved. Later ones match neither
            ' test and are skipped.
            If DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) <= 0 Then
                DownloadMessageAttachments(index, _messageCache.Values(index).From.Address.ToString)
            ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) < 0 Then
                Return
            End If

            'SHARE AFTER DATE
        ElseIf GetToDateCheckBox().Checked Then
            ' Only messages at or after the end picker's Value are saved.
            If DateTime.Compare(msgTime, Convert.ToDateTime(GetEndDatePicker().Value)) >= 0 Then
                DownloadMessageAttachments(index, _messageCache.Values(index).From.Address.ToString)
            ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetEndDatePicker().Value)) < 0 Then
                Return
            End If

        ElseIf GetFromDateCheckBox().Checked = False And GetToDateCheckBox().Checked = False Then
            DownloadMessageAttachments(index, _messageCache.Values(index).From.Address.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Walks every cached message by position, applies the same date rules as SaveMessageInRange,
    ''' and calls DownloadMessageAttachments for each message that passes. SuppressPrompts stays
    ''' True for the whole loop and is cleared once it ends.
    ''' </summary>
    Private Sub RunDateFilteredDownload()

        SuppressPrompts = True
        If _progressForm.InvokeRequired Then
            _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressLabel))
        Else
            UpdateProgressLabel()
        End If

        SharedMessageRows.Clear()
        Dim counter As Integer
        ' counter is the last index. An empty cache gives -1, so the loop body never runs.
        counter = _messageCache.Keys.Count - 1

        For i = 0 To counter
            If _cancelRequested Then

                Exit For
            End If
            Dim stringTime As String = CStr(_messageCache.Values(i).Date.Value)
            Dim msgTime As DateTime = Convert.ToDateTime(stringTime)

            'SHARE IN THE RANGE OF DATES
            If GetFromDateCheckBox().Checked And GetToDateCheckBox().Checked Then
                If DateTime.Compare(GetStartDatePicker().Value, GetEndDatePicker().Value) > 0 Then ' x>y >int positive, x<y return (-) negative, x=y return 0
                    MsgBox(UiText.WrongDates(), MsgBoxStyle.MsgBoxSetForeground)
                    ' A reversed range ends the whole loop after one box, where SaveMessageInRange
                    ' shows one box per message.
                    Exit For
                ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) >= 0 And DateTime.Compare(msgTime, Convert.ToDateTime(GetEndDatePicker().Value)) <= 0 Then
                    DownloadMessageAttachments(i, _messageCache.Values(i).From.Address.ToString)
                ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) < 0 Then
                    ' A message before the start date is skipped; later cache entries are still
                    ' checked, as they may fall inside the range.
                    Continue For
                End If

                'SHARE BEFORE DATE
            ElseIf GetFromDateCheckBox().Checked Then
                ' Messages after the start picker's Value match neither test, and the loop moves
                ' on to the next entry.
                If DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) <= 0 Then
                    DownloadMessageAttachments(i, _messageCache.Values(i).From.Address.ToString)
                ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetStartDatePicker().Value)) < 0 Then
                    Exit For
                End If

                'SHARE AFTER DATE
            ElseIf GetToDateCheckBox().Checked Then
                If DateTime.Compare(msgTime, Convert.ToDateTime(GetEndDatePicker().Value)) >= 0 Then
                    DownloadMessageAttachments(i, _messageCache.Values(i).From.Address.ToString)
                ElseIf DateTime.Compare(msgTime, Convert.ToDateTime(GetEndDatePicker().Value)) < 0 Then
                    Continue For
                End If

            ElseIf GetFromDateCheckBox().Checked = False And GetToDateCheckBox().Checked = False Then
                DownloadMessageAttachments(i, _messageCache.Values(i).From.Address.ToString)
            End If

            ' Checked after each message. While AppSettings.IsRegistered is False, the loop ends
            ' once _currentTotal equals exactly 20.
            If AppSettings.IsRegistered = False Then
                If _currentTotal = 20 Then
                    Exit For


                End If
            End If
        Next

        ' The flag is cleared and both counters are zeroed before the final UpdateProgressLabel.
        ' The label then shows a count of 0, and the bar maximum becomes 0.
        SuppressPrompts = False
        _maxMessages = 0
        _attachmentCounter = 0

        ' Both delegates are invoked in order on the progress form's thread, so the label is
        ' updated before the dialog closes.
        If _progressForm.InvokeRequired Then
            _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateProgressLabel))
            _progressForm.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf CloseProgressDialog))
        Else
            UpdateProgressLabel()
            _progressForm.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds the target path as the chosen folder plus the row's sub-item 7.
    ''' Items(_currentMessageKey) looks the row up by key. A missing key gives Nothing, and the
    ''' resulting exception is swallowed with _basePath left half built.
    ''' </summary>
    Private Sub BuildDownloadPath()
        Try
            ' _basePath restarts from the chosen folder on every call, so paths from earlier rows
            ' never pile up.
            _basePath = _folderBrowser.SelectedPath
            _basePath += UiText.Slash() & GetMessagesList().Items(_currentMessageKey).SubItems(7).Text

            ' CreateDirectory also creates any missing parent folders on the way to _basePath.
            If Directory.Exists(_basePath) = False Then
                Directory.CreateDirectory(_basePath)
            End If
        Catch ex As Exception

        End Try


    End Sub
End Class
