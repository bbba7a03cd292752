' These are the form's command handlers, and the main job is copying mail attachments into folders
' on disk. The start button copies the checkbox states into fields. StartDownload gathers the
' checked message keys and the wanted extensions, runs RunDownloadThread or
' RunDateFilteredDownload on a background STA thread, and pumps UI events until that thread ends.
' The worker picks one cached mail, builds its target folder per sender or per sender and date,
' saves its attachments and appends a status row for each to SharedMessageRows. Unregistered runs
' stop once _currentTotal reaches 20. Other handlers export list columns, rebuild the message list
' through sender filters, check tree nodes and close the IMAP session.
Imports ImapX
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.Net

Partial Public Class MailDownloadForm
    Inherits Form

    'global formmain variables


    Private Sub RunDownloadThread()
        'download on demand specific folder
        _currentMessageKey = UiText.EmptyText()
        ' The cache position used below is one less than _lastSelectedItem, counted in
        ' _messageCache's enumeration order. For example, 3 reads the third entry, at position 2.
        Dim selectedIndex As Object = _lastSelectedItem - 1
        ' This is read once before the loop, so every status row written in this run carries this
        ' sender, whichever mail is saved.
        Dim senderAddress As String = _messageCache.Values.ElementAtOrDefault(CInt(selectedIndex)).From.Address.ToString()

        For Each checkedKey As String In _checkedMessageKeys
            ' Cancel is only checked here, before each checked mail, so it does not interrupt an
            ' attachment loop that is already running.
            If _cancelRequested = True Then
                Exit For
            End If
            ' Only the checked mail whose key equals the cache key at this index is processed.
            ' The Exit For at the end of this block stops after that single mail.
            If _messageCache.Keys.ElementAtOrDefault(CInt(selectedIndex)) = checkedKey Then

                'beauty in vb.net is all about the function delegation
                If _progressForm.InvokeRequired = True Then
                    'not a UI thread            
                    _progressForm.Invoke(New MethodInvoker(AddressOf UpdateProgressValue))
                Else
                    'same thread so call method directly
                    UpdateProgressValue()
                End If

                ' The key is set before the Invoke below, so it holds this mail's key while
                ' BuildDownloadPath runs; a run that matches no checked key leaves it as
                ' UiText.EmptyText().
                _currentMessageKey = checkedKey

                ' Invoke blocks until BuildDownloadPath has run on the list's thread. Anything it
                ' sets is therefore in place before _folderPerSenderAndDate, _folderPerSender and
                ' _basePath are read below.
                GetMessagesList().Invoke(New MethodInvoker(AddressOf BuildDownloadPath))

                If _folderPerSenderAndDate = True Then
                    Dim folderAndSubject As String
                    ' The folder name is the sender address, then DateSeparator, then the mail
                    ' date in the current culture's short date format; only the date part is then
                    ' put through the Replace step.
                    folderAndSubject = _messageCache.Values.ElementAtOrDefault(CInt(selectedIndex)).From.Address.ToString() + UiText.DateSeparator() + _messageCache.Values.ElementAtOrDefault(CInt(selectedIndex)).Date.Value.ToShortDateString()
                    folderAndSubject = folderAndSubject.Replace(UiText.InvalidPathText(), UiText.PathReplacementText())
                    ' A name that resolves outside _basePath ends the whole run, not just this
                    ' mail, and the cleanup below then checks whatever _exportPath already held.
                    If Not IsWithinFolder(_basePath, _basePath + UiText.PathSeparator() + folderAndSubject) Then
                        Exit For
                    End If
                    _exportPath = _basePath + UiText.PathSeparator() + folderAndSubject
                    'check if the directory already exists
                    If Directory.Exists(_exportPath) = False Then
                        Directory.CreateDirectory(_exportPath)
                    Else
                        ' An existing folder is not reused: the suffix and the running count are
                        ' appended. For example, with _duplicateFolderCount at 0 the new folder
                        ' ends in DuplicateFolderSuffix followed by "0", and the count becomes 1
                        ' for the next clash.
                        _exportPath = _exportPath + UiText.DuplicateFolderSuffix() + _duplicateFolderCount.ToString
                        Directory.CreateDirectory(_exportPath)
                        _duplicateFolderCount += 1
                    End If
                ElseIf _folderPerSender = True Then
                    Dim FetchedStr As String
                    ' Unlike the sender-and-date name, the address is used here without the
                    ' Replace step.
                    FetchedStr = _messageCache.Values.ElementAtOrDefault(CInt(selectedIndex)).From.Address.ToString
                    If Not IsWithinFolder(_basePath, _basePath + UiText.PathSeparator() + FetchedStr) Then
                        Exit For
                    End If
                    _exportPath = _basePath + UiText.PathSeparator() + FetchedStr
                    ' An existing sender folder is reused, so mails from one sender share it, and
                    ' AttachmentFolder deals with file names that clash.
                    If Directory.Exists(_exportPath) = False Then
                        Directory.CreateDirectory(_exportPath)
                    End If
                End If

                ' Every attachment of the one selected mail is visited; the branches below decide
                ' whether it is saved.
                For Each singleAttachment As ImapX.Attachment In _messageCache.Values.ElementAtOrDefault(CInt(selectedIndex)).Attachments

                    ' The counter is raised before AttachmentFolder reads it, so the first
                    ' attachment of a run sees 1.
                    _attachmentCounter += 1
                    ' Every attachment visited counts toward the trial limit, including ones
                    ' skipped by the extension filter and ones that fail. For example, starting at
                    ' 18, the second attachment brings the total to 20 and the run stops after it.
                    If AppSettings.IsRegistered = False Then
                        _currentTotal += 1
                    End If

                    ' When ExtensionsApplied is False, every attachment is saved. When it is True,
                    ' only attachments whose extension appears in SelectedExtensions are saved.
                    If ExtensionsApplied = False Then

                        Try
                            ' GetFileName drops any directory part of the name the mail supplies,
                            ' so only the bare file name is joined to the folder.
                            Dim attachmentName As String = Path.GetFileName(singleAttachment.FileName)
                            Dim saveFolder As String = AttachmentFolder(attachmentName)
                            ' A name that would land outside saveFolder throws into the Catch
                            ' below, so the attachment is listed as failed and nothing is written.
                            If Not IsWithinFolder(saveFolder, Path.Combine(saveFolder, attachmentName)) Then
                                Throw New IOException()
                            End If
                            ' Any exception from Download or Save also lands in the Catch, which
                            ' records the failure and goes on with the next attachment.
                            singleAttachment.Download()
                            singleAttachment.Save(saveFolder, attachmentName)

                            SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusSaved(), senderAddress, saveFolder})

                            If AppSettings.IsRegistered = False Then
                                If _currentTotal >= 20 Then
                                    Exit For
                                End If
                            End If

                        Catch ex As Exception

                            ' saveFolder is declared inside the Try and is out of scope here, so
                            ' the failed row records _exportPath instead.
                            SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusFailed(), senderAddress, _exportPath})

                        End Try

                    Else

                        ' GetExtension includes the leading dot and returns an empty string for a
                        ' name without one; the = comparison follows the project's Option Compare
                        ' setting for case.
                        For Each ext As String In SelectedExtensions
                            If Path.GetExtension(singleAttachment.FileName) = ext Then
                                Try

                                    Dim attachmentName As String = Path.GetFileName(singleAttachment.FileName)
                                    Dim saveFolder As String = AttachmentFolder(attachmentName)
                                    If Not IsWithinFolder(saveFolder, Path.Combine(saveFolder, attachmentName)) Then
                                        Throw New IOException()
                                    End If
                                    singleAttachment.Download()
                                    singleAttachment.Save(saveFolder, attachmentName)
                                    SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusSaved(), senderAddress, saveFolder})

                                    If AppSettings.IsRegistered = False Then
                                        If _currentTotal >= 20 Then
                                            ' This Exit For leaves only the extension loop; the
                                            ' check after it then leaves the attachment loop.
                                            Exit For
                                        End If
                                    End If
                                Catch fileErr As Exception
                                    SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusFailed(), senderAddress, _exportPath})
                                End Try


                                ' The first matching extension ends the search, so an attachment
                                ' is saved at most once even when an extension appears twice in
                                ' SelectedExtensions.
                                Exit For
                            End If
                        Next

                    End If

                    If AppSettings.IsRegistered = False Then
                        If _currentTotal >= 20 Then
                            Exit For
                        End If
                    End If

                Next

                ' Leaves the checked-key loop once the trial limit is reached.
                If AppSettings.IsRegistered = False Then
                    If _currentTotal >= 20 Then
                        Exit For
                    End If
                End If

                ' Only one mail is handled per run: after the match the key loop ends whether or
                ' not any attachment was saved.
                Exit For
            End If
        Next

        Try

            ' GetFiles counts only files, so a folder that holds nothing but numbered subfolders
            ' from AttachmentFolder looks empty here.
            Dim fl As String() = Directory.GetFiles(_exportPath)
            ' Directory.Delete is not recursive and throws on a folder with subfolders; that
            ' exception, and any from a missing or unset _exportPath, is swallowed and the folder
            ' stays.
            If fl.Length = 0 Then Directory.Delete(_exportPath)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This does the same work as RunDownloadThread, but the cache index comes from cacheIndex and
    ''' the sender column comes from senderAddress.
    ''' </summary>
    Private Sub DownloadMessageAttachments(cacheIndex As Integer, senderAddress As String)
        ' The caller chooses both the cache position and the sender text for the rows, so one call
        ' can serve any mail in the cache.
        _currentMessageKey = UiText.EmptyText()
        For Each checkedKey As String In _checkedMessageKeys
            If _cancelRequested = True Then
                Exit For
            End If
            ' A cacheIndex past the end of the cache makes ElementAtOrDefault return Nothing
            ' instead of throwing.
            If _messageCache.Keys.ElementAtOrDefault(cacheIndex) = checkedKey Then

                'beauty in vb.net is all about the function delegation
                If _progressForm.InvokeRequired = True Then
                    'not a UI thread            
                    _progressForm.Invoke(New MethodInvoker(AddressOf UpdateProgressValue))
                Else
                    'same thread so call method directly
                    UpdateProgressValue()
                End If

                _currentMessageKey = checkedKey

                GetMessagesList().Invoke(New MethodInvoker(AddressOf BuildDownloadPath))

                If _folderPerSenderAndDate = True Then
                    Dim folderAndSubject As String
                    folderAndSubject = _messageCache.Values.ElementAtOrDefault(cacheIndex).From.Address.ToString() + UiText.DateSeparator() + _messageCache.Values.ElementAtOrDefault(cacheIndex).Date.Value.ToShortDateString()
                    folderAndSubject = folderAndSubject.Replace(UiText.InvalidPathText(), UiText.PathReplacementText())
                    If Not IsWithinFolder(_basePath, _basePath + UiText.PathSeparator() + folderAndSubject) Then
                        Exit For
                    End If
                    _exportPath = _basePath + UiText.PathSeparator() + folderAndSubject
                    'check if the directory already exists
                    If Directory.Exists(_exportPath) = False Then
                        Directory.CreateDirectory(_exportPath)
                    Else
                        _exportPath = _exportPath + UiText.DuplicateFolderSuffix() + _duplicateFolderCount.ToString
                        Directory.CreateDirectory(_exportPath)
                        _duplicateFolderCount += 1
                    End If
                ElseIf _folderPerSender = True Then
                    Dim FetchedStr As String
                    FetchedStr = _messageCache.Values.ElementAtOrDefault(cacheIndex).From.Address.ToString
                    If Not IsWithinFolder(_basePath, _basePath + UiText.PathSeparator() + FetchedStr) Then
                        Exit For
                    End If
                    _exportPath = _basePath + UiText.PathSeparator() + FetchedStr
                    If Directory.Exists(_exportPath) = False Then
                        Directory.CreateDirectory(_exportPath)
                    End If
                End If

                ' This loop follows the same save, filter and trial-limit rules as
                ' RunDownloadThread, including the Exit For levels.
                For Each singleAttachment As ImapX.Attachment In _messageCache.Values.ElementAtOrDefault(cacheIndex).Attachments

                    _attachmentCounter += 1
                    If AppSettings.IsRegistered = False Then
                        _currentTotal += 1
                    End If

                    If ExtensionsApplied = False Then

                        Try
                            Dim attachmentName As String = Path.GetFileName(singleAttachment.FileName)
                            Dim saveFolder As String = AttachmentFolder(attachmentName)
                            If Not IsWithinFolder(saveFolder, Path.Combine(saveFolder, attachmentName)) Then
                                Throw New IOException()
                            End If
                            singleAttachment.Download()
                            singleAttachment.Save(saveFolder, attachmentName)

                            SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusSaved(), senderAddress, saveFolder})

                            If AppSettings.IsRegistered = False Then
                                If _currentTotal >= 20 Then
                                    Exit For
                                End If
                            End If

                        Catch ex As Exception

                            SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusFailed(), senderAddress, _exportPath})

                        End Try

                    Else

                        For Each ext As String In SelectedExtensions
                            If Path.GetExtension(singleAttachment.FileName) = ext Then
                                Try

                                    Dim attachmentName As String = Path.GetFileName(singleAttachment.FileName)
                                    Dim saveFolder As String = AttachmentFolder(attachmentName)
                                    If Not IsWithinFolder(saveFolder, Path.Combine(saveFolder, attachmentName)) Then
                                        Throw New IOException()
                                    End If
                                    singleAttachment.Download()
                                    singleAttachment.Save(saveFolder, attachmentName)
                                    SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusSaved(), senderAddress, saveFolder})

                                    If AppSettings.IsRegistered = False Then
                                        If _currentTotal >= 20 Then
                                            Exit For
                                        End If
                                    End If
                                Catch fileErr As Exception
                                    SharedMessageRows.Add(New String() {singleAttachment.FileName, UiText.StatusFailed(), senderAddress, _exportPath})

                                End Try


                                Exit For
                            End If
                        Next

                    End If

                    If AppSettings.IsRegistered = False Then
                        If _currentTotal >= 20 Then
                            Exit For
                        End If
                    End If

                Next

                If AppSettings.IsRegistered = False Then
                    If _currentTotal >= 20 Then
                        Exit For
                    End If
                End If

                ' As in RunDownloadThread, at most one mail is processed per call.
                Exit For


            End If
        Next


        ' An empty export folder is removed here, with the same non-recursive delete and swallowed
        ' errors as in RunDownloadThread.
        Try

            Dim fl As String() = Directory.GetFiles(_exportPath)
            If fl.Length = 0 Then Directory.Delete(_exportPath)
        Catch ex As Exception
        End Try

    End Sub

    'method to initialize the email extraction
    Private Sub StartDownload()

        ' The save-option panel is hidden before the run and not shown again in this method.
        GetSaveOptionPanel().Visible = False

        ' The attachment count label must hold an integer, or Convert.ToInt32 throws.
        ' OnClearListClick resets it to "0".
        _maxMessages = Convert.ToInt32(GetAttachmentCountLabel().Text)
        ' Resetting the counter restarts the numbers AttachmentFolder gives to clash folders;
        ' _currentTotal is not reset, so the trial count carries across runs.
        _attachmentCounter = 0

        ' The sender export only happens for registered users; otherwise just the notice is shown
        ' and the download part still runs.
        If _exportSendersChecked = True Then
            If AppSettings.IsRegistered = False Then

                MsgBox(UiText.TrialNotice())

            Else
                ExportToFile()

            End If
        End If

        If _downloadAllChecked = True Or _downloadByTypeChecked = True Then

            ' The key list is rebuilt on each start, so keys from an earlier run are not kept.
            _checkedMessageKeys.Clear()

            CollectCheckedMessageKeys()

            If _checkedMessageKeys.Count > 0 Then

                ' An unregistered user sees the limit notice on each start and cannot go further
                ' once 20 attachments have already been counted.
                If AppSettings.IsRegistered = False Then
                    MsgBox(UiText.TrialLimitNotice())
                    If AppSettings.IsRegistered = False Then
                        If _currentTotal >= 20 Then
                            Exit Sub
                        End If
                    End If
                End If

                ' The extensions are collected before the thread starts because the worker reads
                ' SelectedExtensions while it runs.
                CollectSelectedExtensions()

                Dim USRTHREAD As Object = Nothing

                If _isDownloading = True Then

                    ' The folder-on-demand download runs when _isDownloading is True; otherwise
                    ' RunDateFilteredDownload runs.
                    USRTHREAD = New Thread(AddressOf RunDownloadThread)

                    ' The apartment state has to be set before Start; the runtime rejects the
                    ' change once the thread is running.
                    Call USRTHREAD.SetApartmentState(ApartmentState.STA)
                    Call USRTHREAD.Start()

                    ShowProgressDialog()
                Else

                    USRTHREAD = New Thread(AddressOf RunDateFilteredDownload)

                    Call USRTHREAD.SetApartmentState(ApartmentState.STA)
                    Call USRTHREAD.Start()

                    ShowProgressDialog()
                End If

                ' StartDownload does not return until the worker ends. DoEvents keeps the form
                ' responsive meanwhile, so other handlers can run during the wait.
                Do While CBool(USRTHREAD.IsAlive())
                    Application.DoEvents()
                Loop
            Else
                MsgBox(UiText.NoFoldersSelected())
            End If
        End If

    End Sub

    Private Sub OpenConnectionDialog()

        ' A new ProgressForm replaces _progressForm, and that is the form the download workers
        ' later update.
        _progressForm = New ProgressForm()

        _progressForm.TitleLabel().Text = UiText.ConnectingTitle()
        ' ShowDialog blocks the caller until the dialog is closed.
        _progressForm.ShowDialog()

    End Sub

    Private Shared Function IsWithinFolder(baseFolder As String, candidate As String) As Boolean
        ' The base gets exactly one trailing directory separator after normalising. With base
        ' C:\Out the root is C:\Out\, so C:\Out2\x fails the check while C:\Out\x passes.
        Dim root As String = Path.GetFullPath(baseFolder + UiText.PathSeparator()).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar
        ' GetFullPath resolves ".." parts. For example, C:\Out\..\x becomes C:\x, which no longer
        ' starts with the root.
        Dim target As String = Path.GetFullPath(candidate)
        ' The prefix test ignores case, and it is True for any path below the root, however deep.
        Return target.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The folder an attachment is saved in: the export folder, or, when a file of that name is
    ''' already there, a numbered folder of its own made inside it. Neither file is replaced, and
    ''' the mail's other attachments stay in the export folder. _attachmentCounter gives the number.
    ''' </summary>
    Private Function AttachmentFolder(attachmentName As String) As String
        Dim saveFolder As String = _exportPath
        ' For example, with _attachmentCounter at 7 and a.pdf already saved, the new folder is the
        ' export path, the separator, a.pdf, DuplicateFileSuffix and 7.
        If IO.File.Exists(_exportPath + UiText.PathSeparator() + attachmentName) Then
            saveFolder = _exportPath + UiText.PathSeparator() + attachmentName + UiText.DuplicateFileSuffix() + _attachmentCounter.ToString
            Directory.CreateDirectory(saveFolder)
        End If
        Return saveFolder
    End Function

    Private Sub NoOpHandler()
    End Sub

    Private Sub OnStartButtonClick(sender As Object, e As EventArgs)

        ' The checkbox states are copied into fields, and the worker threads read these fields
        ' rather than the controls.
        _downloadAllChecked = GetDownloadAllCheckBox().Checked
        _downloadByTypeChecked = GetDownloadByTypeCheckBox().Checked
        _exportSendersChecked = GetExportSendersCheckBox().Checked
        _folderPerSender = chkEmailWise.Checked
        ' These two flags are always opposite here, so exactly one folder layout applies to a run
        ' started from this handler.
        _folderPerSenderAndDate = Not chkEmailWise.Checked

        ' While a download is marked as running, the button resets state instead of starting a new
        ' run.
        If _isDownloading = True Then

            ResetState()

        Else

            ExportFullRows = False
            ExportCancelled = False
            ' The cancel flag is cleared before a new run, or the worker would stop at its first
            ' checked key.
            _cancelRequested = False

            ' At least one of the three options must be ticked; with none, only a message is
            ' shown.
            If _downloadAllChecked = False And _downloadByTypeChecked = False And _exportSendersChecked = False Then
                MessageBox.Show(UiText.NoOptionSelected())
            Else
                StartDownload()
            End If
        End If

    End Sub

    Public Sub ExportToFile()
        Dim saveDialog As SaveFileDialog
        Dim filePath As String
        Dim writer As StreamWriter
        Dim result As DialogResult
        Dim exportedAddresses As List(Of String)
        Dim builder As StringBuilder

        ' Unregistered users get nothing from this method: no dialog and no file.
        If AppSettings.IsRegistered Then
            saveDialog = New SaveFileDialog()
            ' The options dialog is modal, so ExportCancelled and ExportFullRows are set by the
            ' time they are read.
            MainWindow.GetExportOptionsForm().ShowDialog()
            ' ExportCancelled is read after the options dialog closes; True cancels the export.
            ' ExportFullRows, read below, chooses between full rows and distinct senders.
            If ExportCancelled Then Return
            filePath = UiText.EmptyText()
            If GetMessagesList().Items.Count > 0 Then
                saveDialog.Filter = UiText.ExportFileFilter()
                result = saveDialog.ShowDialog()
                If result = DialogResult.OK Then
                    exportedAddresses = New List(Of String)
                    ' The file's ending decides the format: the text extension, compared with
                    ' case, writes lines directly, and any other name gets separator-joined CSV
                    ' text built in memory.
                    If saveDialog.FileName.EndsWith(UiText.TextFileExtension()) Then
                        filePath = saveDialog.FileName
                        ' The writer opens in append mode, so an existing file keeps its content
                        ' and the new lines follow it.
                        writer = My.Computer.FileSystem.OpenTextFileWriter(filePath, True)
                        ' The Using block closes the file also when a write fails.
                        Using writer
                            ' Full rows take columns 2, 3 and 4. The other mode keeps only distinct
                            ' values of column 2, in first-seen order and compared with case. The
                            ' cells are written as they are, so braces in a subject stay text.
                            If ExportFullRows Then
                                ' The header is written through a format string with the two
                                ' column titles as its arguments.
                                writer.WriteLine(UiText.ExportHeaderFormat(), UiText.ExportHeaderColumnA(), UiText.ExportHeaderColumnB())
                                For Each item As ListViewItem In GetMessagesList().Items
                                    writer.WriteLine(item.SubItems(2).Text + UiText.TextColumnSeparator() + item.SubItems(3).Text + UiText.TextColumnSeparator() + item.SubItems(4).Text)
                                Next
                            Else
                                For Each item As ListViewItem In GetMessagesList().Items
                                    If Not exportedAddresses.Contains(item.SubItems(2).Text) Then
                                        exportedAddresses.Add(item.SubItems(2).Text)
                                        writer.WriteLine(item.SubItems(2).Text)
                                    End If
                                Next
                            End If
                            writer.Close()
                        End Using
                        MsgBox(UiText.ExportCompleted())
                    Else
                        ' Every name that does not end with the text extension gets the CSV
                        ' layout, whatever its actual ending.
                        filePath = saveDialog.FileName
                        writer = My.Computer.FileSystem.OpenTextFileWriter(filePath, True)
                        ' The whole CSV text is built first and written in one call, so the file
                        ' is only touched after every row is read.
                        builder = New StringBuilder()
                        If ExportFullRows Then
                            builder.Append(UiText.CsvHeader())
                            builder.AppendLine()
                            For Each item As ListViewItem In GetMessagesList().Items
                                builder.Append(item.SubItems(2).Text + UiText.CsvSeparator() + item.SubItems(3).Text + UiText.CsvSeparator() + item.SubItems(4).Text)
                                builder.AppendLine()
                            Next
                        Else
                            For Each item As ListViewItem In GetMessagesList().Items
                                If Not exportedAddresses.Contains(item.SubItems(2).Text) Then
                                    exportedAddresses.Add(item.SubItems(2).Text)
                                    builder.Append(item.SubItems(2).Text)
                                    builder.AppendLine()
                                End If
                            Next
                        End If
                        Using writer
                            writer.Write(builder.ToString())
                            writer.Close()
                        End Using
                        MsgBox(UiText.ExportCompleted())
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub OnHomepageClick(sender As Object, e As EventArgs)
        Process.Start(AppSettings.HomepageUrl)
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs)
        StartLoadingFolders()
    End Sub

    Private Sub OnOptionsClick(sender As Object, e As EventArgs)
        MainWindow.GetOptionsForm().ShowDialog()
    End Sub

    Private Sub OpenSupportLink(sender As Object, e As EventArgs)
        Try
            Process.Start(AppSettings.SupportUrl)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The check succeeds only if the connectivity URL can be opened as a stream; no content is
    ''' read.
    ''' </summary>
    Public Function IsInternetAvailable() As Boolean
        Try
            Using client As New WebClient()
                Using client.OpenRead(UiText.ConnectivityCheckUrl())
                    Return True
                End Using
            End Using
        Catch ex As Exception
            ' Any exception, including DNS, proxy or HTTP errors, is reported as no connection.
            Return False
        End Try
    End Function

    Private Sub OnUnusedClick(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnClearListClick(sender As Object, e As EventArgs)
        If GetMessagesList().Items.Count = 0 Then
            MsgBox(UiText.ListEmptyMessage())
        Else
            Dim answer As MsgBoxResult = MsgBox(UiText.ConfirmClearList(), MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.Yes Then
                ' Besides the visible rows, the folder names, row data and message cache are
                ' emptied too, so a later download has no cached mails to pick from.
                GetMessagesList().Items.Clear()
                ' The labels go back to "0" because StartDownload parses the attachment count as
                ' a number.
                _folderNames.Clear()
                _messageRows.Clear()
                _messageCache.Clear()
                GetMailCountLabel().Text = "0"
                GetAttachmentCountLabel().Text = "0"
            End If
        End If
    End Sub

    Private Sub OnUnusedChange(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnSelectAllFoldersClick(sender As Object, e As EventArgs)
        SetAllTreeNodesChecked(True)
    End Sub

    Public Sub SetAllTreeNodesChecked(isChecked As Boolean)
        ' Only three levels are walked: roots, their children and grandchildren; deeper nodes keep
        ' their check state.
        For Each rootNode As TreeNode In GetFolderTreeView().Nodes
            rootNode.Checked = isChecked
            If rootNode.Nodes.Count > 0 Then
                For Each childNode As TreeNode In rootNode.Nodes
                    childNode.Checked = isChecked
                    If childNode.Nodes.Count > 0 Then
                        For Each leafNode As TreeNode In childNode.Nodes
                            leafNode.Checked = isChecked
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub OnClearCheckedClick(sender As Object, e As EventArgs)
        SetAllTreeNodesChecked(False)
    End Sub

    Private Sub OnDisconnectClick(sender As Object, e As EventArgs)
        If _imapClient IsNot Nothing Then
            ' Logout is sent before Disconnect because it needs the open connection, and each call
            ' depends on the client's current state.
            If _imapClient.IsAuthenticated Then _imapClient.Logout()
            If _imapClient.IsConnected Then _imapClient.Disconnect()
            ' The client is dropped after closing, and the flags below mark the form as
            ' disconnected even when there was no client.
            _imapClient = Nothing
        End If
        _isConnected = False
        _isAuthenticated = False
        _isDisconnected = True
        GetConnectionStatusLabel().Text = UiText.DisconnectedStatus()
        ClearFolderTree()
    End Sub

    Public Sub ApplyAddressEndingFilter()
        ' y holds a snapshot of the rows, because the list is cleared before being rebuilt from
        ' it.
        Dim y As New List(Of String())
        ' z is only sized to the original row count; exclude mode uses its length as the loop
        ' bound over y.
        Dim z As String() = New String(-1 + (GetMessagesList().Items.Count)) {}
        _excludedFilters.Clear()
        Dim includeText As String
        Dim invert As Integer
        Dim excludeText As String
        Dim separators As String()
        Dim allArr As String()
        Dim invertSepArr As String()

        For Each item As ListViewItem In GetMessagesList().Items
            ' Each row must have eight subitems, or this throws. The snapshot, key included, is
            ' taken because the list is rebuilt from it.
            y.Add(New String() {item.SubItems(0).Text, item.SubItems(1).Text, item.SubItems(2).Text, item.SubItems(3).Text, item.SubItems(4).Text, item.SubItems(5).Text, item.SubItems(6).Text, item.SubItems(7).Text, item.Name})
        Next

        'remove all items from listview
        GetMessagesList().Items.Clear()
        ' Both boxes are read before the exclude box is emptied, so the next call starts with no
        ' exclude entries.
        includeText = MainWindow.GetFilterForm().GetEndingFilterTextBox().Text
        excludeText = MainWindow.GetFilterForm().GetEndingExcludeTextBox().Text
        MainWindow.GetFilterForm().GetEndingExcludeTextBox().Text = UiText.EmptyText()

        separators = New String() {UiText.FilterSeparator1(), UiText.FilterSeparator2(), UiText.FilterSeparator3(), UiText.FilterSeparator4(), UiText.FilterSeparator5()}
        ' The text is split on five separators and empty pieces are dropped. For example, ".com"
        ' and ".org" written with separators between them give two entries.
        allArr = includeText.Split(separators, StringSplitOptions.RemoveEmptyEntries)
        invertSepArr = excludeText.Split(separators, StringSplitOptions.RemoveEmptyEntries)

        invert = 0
        If MainWindow.GetFilterForm().GetIncludeModeCheckBox().Checked = True Then
            ' In include mode only matching rows come back, so an include box with no entries
            ' leaves the list empty.
            For x = 0 To y.Count - 1 Step 1
                For s = 0 To allArr.Length - 1
                    If y(x)(2).EndsWith(allArr(s)) Then
                        GetMessagesList().Items.Add(y(x)(8), y(x)(0), 0)
                        ' invert is the index of the row just added, because the list was emptied
                        ' first and rows are only appended.
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(1))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(2))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(3))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(4))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(5))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(6))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(7))
                        invert = invert + 1
                        Exit For
                    End If
                Next
            Next
        End If

        If MainWindow.GetFilterForm().GetIncludeModeCheckBox().Checked = False Then
            For x = 0 To z.Length - 1 Step 1
                ' When the exclude box gave no entries, this inner loop never runs, so in exclude
                ' mode no row is put back.
                For s = 0 To invertSepArr.Length - 1
                    ' A row is added when it ends with none of the entries. Exit For keeps it from
                    ' being added more than once.
                    If Not invertSepArr.Any(Function(entry) y(x)(2).EndsWith(entry)) Then
                        GetMessagesList().Items.Add(y(x)(8), y(x)(0), 0)
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(1))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(2))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(3))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(4))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(5))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(6))
                        GetMessagesList().Items.Item(invert).SubItems.Add(y(x)(7))
                        invert = invert + 1
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    Public Sub ApplySenderFilter()

        ' With On Error Resume Next, a failing statement is skipped: a row with fewer than eight
        ' subitems is left out of the snapshot and so disappears from the list.
        On Error Resume Next

        Dim y As New List(Of String())

        For Each item As ListViewItem In GetMessagesList().Items
            y.Add(New String() {item.SubItems(0).Text, item.SubItems(1).Text, item.SubItems(2).Text, item.SubItems(3).Text, item.SubItems(4).Text, item.SubItems(5).Text, item.SubItems(6).Text, item.SubItems(7).Text, item.Name})
        Next

        'remove all items from listview
        GetMessagesList().Items.Clear()

        Dim separators As String() = New String() {UiText.FilterSeparator1(), UiText.FilterSeparator2(), UiText.FilterSeparator3(), UiText.FilterSeparator4(), UiText.FilterSeparator5()}

        ' Both filter boxes are split with the same five separators as the ending filter, but
        ' neither box is cleared afterwards.
        Dim allArr As String() = MainWindow.GetFilterForm().GetSenderFilterTextBox().Text.Split(separators, StringSplitOptions.RemoveEmptyEntries)
        Dim invertSepArr As String() = MainWindow.GetFilterForm().GetSenderExcludeTextBox().Text.Split(separators, StringSplitOptions.RemoveEmptyEntries)

        Dim emailList As New List(Of String)

        ' invert tracks the index of the next row, which works because the list was cleared and
        ' rows are only appended.
        Dim invert As Integer = 0

        For Each item In y
            ' Only rows for which SenderFilterMatches returns True for column 2, given both entry
            ' lists, are put back.
            If SenderFilterMatches(item(2), allArr, invertSepArr) = True Then
                ' The row keeps its original key, text and image index 0, so later lookups by item
                ' name still find it.
                GetMessagesList().Items.Add(item(8), item(0), 0)
                GetMessagesList().Items.Item(invert).SubItems.Add(item(1))
                GetMessagesList().Items.Item(invert).SubItems.Add(item(2))
                GetMessagesList().Items.Item(invert).SubItems.Add(item(3))
                GetMessagesList().Items.Item(invert).SubItems.Add(item(4))
                GetMessagesList().Items.Item(invert).SubItems.Add(item(5))
                GetMessagesList().Items.Item(invert).SubItems.Add(item(6))
                GetMessagesList().Items.Item(invert).SubItems.Add(item(7))
                invert = invert + 1
            End If
        Next
    End Sub
End Class
