''' <summary>
''' Tests exporting the scanned senders, the address-ending and sender filters, the about link and
''' the close prompt, each run inside Ui.Run on a window that is already connected and scanned. A
''' test installs Ui.DialogHandler before the click that opens a modal dialog, because Ui's timer
''' only looks at modal forms once the dialog is showing and passes each to the handler. The test
''' then checks the list columns via Ui.Column, the files written under Ui.DataFolder, and the
''' message texts collected in Ui.Boxes. The filter form is one shared instance, so settings made in
''' one Filter call carry into the next.
''' </summary>
Public Class ExportAndFilterTests
    ''' <summary>Starts an export of the senders; the export options and Save As dialogs are answered.</summary>
    Private Shared Sub Export(form As MailDownloadForm, fullRows As Boolean, fileType As Integer, fileName As String)
        ' Ui's timer calls this for every visible modal form until it returns True. Returning True
        ' even for forms it ignores marks each of them handled once, so none is touched twice.
        Ui.DialogHandler = Function(dialog)
                               Dim options As ExportOptionsForm = TryCast(dialog, ExportOptionsForm)
                               If options IsNot Nothing Then
                                   If fullRows Then options.FullRowsRadioButton.Checked = True Else options.SendersRadioButton.Checked = True
                                   options.OkButton.PerformClick()
                               ElseIf dialog.Text = "Save As" Then
                                   ' Only controls whose exact type is ComboBox are kept, which
                                   ' skips derived combo boxes. The code relies on the control
                                   ' order: the first kept box takes the file type index and the
                                   ' second takes the file name.
                                   Dim boxes As ComboBox() = dialog.Controls.OfType(Of ComboBox).Where(Function(box) box.GetType() Is GetType(ComboBox)).ToArray()
                                   boxes(0).SelectedIndex = fileType
                                   boxes(1).Text = fileName
                                   dialog.Controls.OfType(Of Button).Single(Function(button) button.Text = "Save").PerformClick()
                               End If
                               Return True
                           End Function
        ' Download presses SavBtn with these check boxes set, and that click leads to the export
        ' options dialog answered above.
        form.chkAttach.Checked = False
        form.chkEmail.Checked = True
        Ui.Download(form, Ui.DataFolder)
    End Sub

    <Fact>
    Public Sub TheUnregisteredCopyShowsTheNoticeAndWritesNoFile()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                ' An unregistered copy gives the trial notice as its only message. No file
                ' starting with "senders" appears anywhere under the data folder.
                Export(form, True, 0, Path.Combine(Ui.DataFolder, "senders.txt"))
                Assert.Equal({UiText.TrialNotice()}, Ui.Boxes)
                Assert.Empty(Directory.GetFiles(Ui.DataFolder, "senders*", SearchOption.AllDirectories))
            End Sub)
    End Sub

    <Fact>
    Public Sub ARegisteredCopyWritesTheSendersAsTextOrCsv()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                Ui.Scan(form, "Work")
                ' The second scan adds the Work folder's rows and its own done message. Clearing
                ' the boxes leaves only the export messages to check.
                Ui.Boxes.Clear()
                ' Ui.Run sets this back to False after the test, so later tests start
                ' unregistered.
                AppSettings.IsRegistered = True
                Dim text As String = Path.Combine(Ui.DataFolder, "senders.txt")
                ' Full rows with type index 0 give a tab-separated header followed by one line per
                ' row. Several recipients stay comma-joined in the To cell.
                Export(form, True, 0, text)
                Assert.Equal({
                    "From" & vbTab & "To" & vbTab & "Subject",
                    "alice@example.com" & vbTab & "tester@localhost" & vbTab & "Quarterly report",
                    "bob@example.org" & vbTab & "tester@localhost,carol@example.net" & vbTab & "Holiday photos",
                    "alice@example.com" & vbTab & "tester@localhost" & vbTab & "Report draft",
                    "bob@example.org" & vbTab & "tester@localhost" & vbTab & "Budget 2024",
                    "carol@example.net" & vbTab & "tester@localhost" & vbTab & "Team offsite {Sep 18}"}, File.ReadAllLines(text))
                Dim csv As String = Path.Combine(Ui.DataFolder, "senders.csv")
                ' Senders only with type index 1 writes one line per distinct sender with no
                ' header. Five rows with three distinct senders give three lines, in first-seen
                ' order.
                Export(form, False, 1, csv)
                Assert.Equal({"alice@example.com", "bob@example.org", "carol@example.net"}, File.ReadAllLines(csv))
                ' Each successful export adds exactly one completed message.
                Assert.Equal({UiText.ExportCompleted(), UiText.ExportCompleted()}, Ui.Boxes)

                ' Cancel in the export options writes nothing.
                Ui.DialogHandler = Function(dialog)
                                       ' Returning False leaves other modal forms unhandled, so
                                       ' later timer ticks can still look at them.
                                       If TypeOf dialog IsNot ExportOptionsForm Then Return False
                                       DirectCast(dialog, ExportOptionsForm).CancelExportButton.PerformClick()
                                       Return True
                                   End Function
                ' Pressing SavBtn directly skips Download, so the download options are not
                ' reopened. The two unchanged counts prove that cancelling showed no box and wrote
                ' no third file.
                form.SavBtn.PerformClick()
                Assert.Equal(2, Ui.Boxes.Count)
                Assert.Equal(2, Directory.GetFiles(Ui.DataFolder, "senders*").Length)
            End Sub)
    End Sub

    ''' <summary>Opens the filter form from its menu item and lets the step fill it and press a button.</summary>
    Private Shared Sub Filter(form As MailDownloadForm, steps As Action(Of ListFilterForm))
        ' The step fills the filter form and presses one of its buttons, then the form is closed
        ' here. Returning False for any other form leaves that form to later ticks.
        Ui.DialogHandler = Function(dialog)
                               Dim filterForm As ListFilterForm = TryCast(dialog, ListFilterForm)
                               If filterForm Is Nothing Then Return False
                               steps(filterForm)
                               filterForm.Close()
                               Return True
                           End Function
        form.ToolStripMenuFilter.PerformClick()
    End Sub

    <Fact>
    Public Sub TheAddressEndingFilterKeepsOrDropsTheMatchingRows()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                Filter(form, Sub(f)
                                 ' The endings are split on ";" and matched against the sender
                                 ' column. The INBOX rows have no ".net" sender, so only the
                                 ' ".org" row is kept.
                                 f.IncludeModeCheckBox.Checked = True
                                 f.EndingTextBox.Text = ".org; .net"
                                 f.EndingFilterButton.PerformClick()
                             End Sub)
                Assert.Equal({"bob@example.org"}, Ui.Column(form, 2))
                Assert.Equal({"Holiday photos"}, Ui.Column(form, 4))
                ' Clearing is confirmed because Answer defaults to Yes. Scanning with no names
                ' rescans the INBOX, which is still checked, and brings back all three rows.
                form.btnClearEmails.PerformClick()
                Ui.Scan(form)
                Filter(form, Sub(f)
                                 ' In exclude mode the endings are comma-separated. Dropping both
                                 ' endings leaves the two ".com" rows.
                                 f.IncludeModeCheckBox.Checked = False
                                 f.EndingExcludeTextBox.Text = ".net, .org"
                                 f.EndingFilterButton.PerformClick()
                             End Sub)
                Assert.Equal({"alice@example.com", "alice@example.com"}, Ui.Column(form, 2))
                ' Applying the exclude filter empties its text box on the shared form.
                Assert.Equal("", MainWindow.GetFilterForm().EndingExcludeTextBox.Text)
                ' Include mode is still off from the previous call, because the form is shared.
                ' Excluding ".org" and ".com" removes every row that is left.
                Filter(form, Sub(f)
                                 f.EndingExcludeTextBox.Text = ".org, .com"
                                 f.EndingFilterButton.PerformClick()
                             End Sub)
                Assert.Empty(Ui.Column(form, 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheSenderFilterKeepsIncludedAndDropsExcludedSenders()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                ' With both boxes empty, the sender filter keeps all three rows.
                Filter(form, Sub(f) f.SenderFilterButton.PerformClick())
                Assert.Equal({"alice@example.com", "bob@example.org", "alice@example.com"}, Ui.Column(form, 2))
                Filter(form, Sub(f)
                                 ' Matching ignores case, since "ALICE" keeps the alice rows. The
                                 ' "bob" sender is listed in the include box but also matches the
                                 ' exclude box, and it is dropped.
                                 f.SenderTextBox.Text = "ALICE, bob"
                                 f.SenderExcludeTextBox.Text = "example.org"
                                 f.SenderFilterButton.PerformClick()
                             End Sub)
                Assert.Equal({"alice@example.com", "alice@example.com"}, Ui.Column(form, 2))
                Assert.Equal({"Quarterly report", "Report draft"}, Ui.Column(form, 4))
                ' The kept rows still download into their folder's own subfolder.
                For Each row As ListViewItem In form.lstMails.Items
                    ' Only checked rows are downloaded, so every kept row is checked first.
                    row.Checked = True
                Next
                form.chkEmailWise.Checked = True
                Ui.Download(form, Path.Combine(Ui.DataFolder, "out"))
                Dim saved As String() = Ui.FilesUnder(Path.Combine(Ui.DataFolder, "out"))
                Assert.Equal(4, saved.Length)
                Assert.All(saved, Sub(f) Assert.StartsWith("INBOX/alice@example.com/", f))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheSupportLinkSaysSoWhenNoBrowserStarts()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                form.AboutToolStripMenuItem.PerformClick()
                Assert.Single(Ui.Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowAsksAndNoKeepsItOpen()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                Ui.Answer = DialogResult.No
                form.Close()
                Assert.False(form.IsDisposed)
                Ui.Answer = DialogResult.Yes
                form.Close()
                Assert.True(form.IsDisposed)
                Assert.Equal({UiText.ConfirmClose(), UiText.ConfirmClose()}, Ui.Boxes)
            End Sub)
    End Sub
End Class
