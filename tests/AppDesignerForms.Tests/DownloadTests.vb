Imports System.Reflection

''' <summary>
''' Each test fills a window from a scanned folder through the Ui helpers and downloads into a
''' folder under Ui.DataFolder. It then compares the relative file paths from Ui.FilesUnder, or the
''' messages collected in Ui.Boxes.
''' </summary>
Public Class DownloadTests
    Private Shared Function Target(name As String) As String
        ' Keeps every output folder under Ui.DataFolder; separate names such as "range" or "run3"
        ' keep one download apart from another.
        Return Path.Combine(Ui.DataFolder, name)
    End Function

    ''' <summary>Opens the types dialog and lets the step press its buttons.</summary>
    Private Shared Sub ChooseTypes(form As MailDownloadForm, steps As Action(Of ExtensionFilterForm))
        ' Set before Button1 is clicked so it is in place when the types dialog opens. It returns
        ' False for any other dialog, and it stays assigned after this call until something
        ' replaces it.
        Ui.DialogHandler = Function(dialog)
                               If TypeOf dialog IsNot ExtensionFilterForm Then Return False
                               steps(DirectCast(dialog, ExtensionFilterForm))
                               Return True
                           End Function
        form.Button1.PerformClick()
    End Sub

    Private Shared Function SenderDateFolder(sender As String, day As DateTime) As String
        Return sender & "_" & day.ToShortDateString().Replace("/", "-")
    End Function

    <Fact>
    Public Sub TheTypesDialogAddsRemovesAndApplies()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Dim offered As String() = Nothing
                ChooseTypes(form, Sub(dialog)
                                      ' Read before any button is pressed, so it holds the
                                      ' extensions the dialog offers at first.
                                      offered = dialog.ExtensionList.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
                                      dialog.AddAllButton.PerformClick()
                                      dialog.RemoveAllButton.PerformClick()
                                      dialog.ExtensionList.Items(0).Selected = True
                                      dialog.AddButton.PerformClick()
                                      ' The typed text mixes ", " and "," separators. .jpg is then
                                      ' removed by its item key, so the applied list must end as
                                      ' .pdf and .txt.
                                      dialog.ExtensionTextBox.Text = ".txt, .jpg,.pdf"
                                      dialog.AddExtensionButton.PerformClick()
                                      dialog.DownloadExtensionList.Items(".jpg").Selected = True
                                      dialog.RemoveButton.PerformClick()
                                      dialog.ApplyFilterButton.PerformClick()
                                  End Sub)
                Assert.Contains(".pdf", offered)
                Assert.Contains(".jpg", offered)
                Assert.Equal({".pdf", ".txt"}, MailDownloadForm.SelectedExtensions)
                Assert.True(MailDownloadForm.ExtensionsApplied)
                ' Assert.Same shows the form hands out the options form's own
                ' DownloadExtensionList, not a copy.
                Assert.Same(MainWindow.GetOptionsForm().DownloadExtensionList, form.GetDownloadExtensionList())
                ChooseTypes(form, Sub(dialog)
                                      dialog.AddAllButton.PerformClick()
                                      ' Cancel discards the AddAll, so the selection applied
                                      ' before stays as it was.
                                      dialog.CancelFilterButton.PerformClick()
                                  End Sub)
                Assert.Equal({".pdf", ".txt"}, MailDownloadForm.SelectedExtensions)
                ' A second Apply holds just what the list shows then, each once.
                Dim listed As String() = Nothing
                ChooseTypes(form, Sub(dialog)
                                      dialog.DownloadExtensionList.Items(".pdf").Selected = True
                                      dialog.RemoveButton.PerformClick()
                                      dialog.ApplyFilterButton.PerformClick()
                                      ' Read after Apply, so SelectedExtensions must match exactly
                                      ' what the list shows, with nothing left over and nothing
                                      ' listed twice.
                                      listed = dialog.DownloadExtensionList.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
                                  End Sub)
                Assert.Contains(".txt", listed)
                Assert.Equal(listed, MailDownloadForm.SelectedExtensions)
            End Sub)
    End Sub

    <Fact>
    Public Sub DownloadSavesTheAttachmentsOfTheCheckedMailsInAFolderPerSender()
        Ui.Run(
            Sub()
                ' Work's UIds 1 and 2 are those of two INBOX mails too.
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                Ui.Scan(form, "Work")
                ' Clears the scan's messages so that only the download's messages are checked; the
                ' download itself shows one trial-limit notice.
                Ui.Boxes.Clear()
                form.chkEmailWise.Checked = True
                Ui.Download(form, Target("out"))
                Assert.Equal({UiText.TrialLimitNotice()}, Ui.Boxes)
                ' The second report.pdf of the same sender goes to a numbered folder of its own; the
                ' rest of that mail stays in the sender's folder.
                Assert.Equal({
                    "INBOX/alice@example.com/notes.txt",
                    "INBOX/alice@example.com/report.pdf",
                    "INBOX/alice@example.com/report.pdf_5/report.pdf",
                    "INBOX/alice@example.com/summary.txt",
                    "INBOX/bob@example.org/beach.jpg",
                    "INBOX/bob@example.org/sunset.jpg",
                    "Work/bob@example.org/budget-notes.txt",
                    "Work/bob@example.org/budget.pdf",
                    "Work/carol@example.net/agenda.pdf",
                    "Work/carol@example.net/map.jpg"}, Ui.FilesUnder(Target("out")))
                ' The file contents tell the two report.pdf files apart: the Quarterly report's
                ' copy keeps the plain name in alice's folder.
                Assert.Equal("content of report.pdf (Quarterly report)" & vbLf, File.ReadAllText(Path.Combine(Target("out"), "INBOX", "alice@example.com", "report.pdf")))
                Assert.Equal("content of report.pdf (Report draft)" & vbLf, File.ReadAllText(Path.Combine(Target("out"), "INBOX", "alice@example.com", "report.pdf_5", "report.pdf")))
                ' After the download the save options panel is hidden and no ProgressForm is still
                ' open.
                Assert.False(form.pnlSaveOption.Visible)
                Assert.Empty(Application.OpenForms.OfType(Of ProgressForm))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheLogListsEachSavedAttachmentWithItsSenderAndFolder()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("Sent Mail")
                ' With the second mail unchecked, the log is expected to hold exactly two saved
                ' rows.
                form.lstMails.Items(1).Checked = False
                form.chkEmailWise.Checked = True
                Ui.Download(form, Target("out"))
                Dim rows As String() = Nothing
                Dim colours As Color() = Nothing
                Dim total As String = Nothing
                Ui.DialogHandler = Function(dialog)
                                       Dim log As LogViewerForm = TryCast(dialog, LogViewerForm)
                                       ' The rows load on a worker thread, so the handler returns
                                       ' False and leaves the window unread until the total shows
                                       ' "2" and both rows are present.
                                       If log Is Nothing OrElse log.TotalLabel.Text <> "2" OrElse log.LogListView.Items.Count < 2 Then Return False
                                       rows = log.LogListView.Items.Cast(Of ListViewItem).Select(Function(row) String.Join("|", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))).ToArray()
                                       colours = log.LogListView.Items.Cast(Of ListViewItem).Select(Function(row) row.ForeColor).ToArray()
                                       total = log.TotalLabel.Text
                                       log.Close()
                                       Return True
                                   End Function
                Dim folder As String = Path.Combine(Target("out"), "Sent Mail", "tester@localhost")
                ' Each opening loads the rows again on its own worker thread.
                For opening As Integer = 1 To 5
                    ' rows is reset before each opening so that a capture left over from the
                    ' previous pass cannot pass the check.
                    rows = Nothing
                    form.btnLog.PerformClick()
                    ' Each row joins its cells with "|": file name, status, sender and target
                    ' folder. Both rows are coloured MidnightBlue.
                    Assert.Equal({"comments.txt|Saved|tester@localhost|" & folder, "report-annotated.pdf|Saved|tester@localhost|" & folder}, rows)
                    Assert.Equal({Color.MidnightBlue, Color.MidnightBlue}, colours)
                    Assert.Equal("2", total)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub DownloadMakesAFolderPerSenderAndDateUnlessPerSenderIsChecked()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("2024")
                Ui.Download(form, Target("out"))
                Dim q1 As String = SenderDateFolder("carol@example.net", New DateTime(2024, 3, 1))
                Dim q2 As String = SenderDateFolder("carol@example.net", New DateTime(2024, 7, 15))
                ' Without chkEmailWise each sender gets one folder per mail date. Carol's mails of
                ' 1 Mar and 15 Jul 2024 therefore land in two folders, each with its own
                ' index.txt.
                Assert.Equal({"2024/" & q1 & "/index.txt", "2024/" & q1 & "/q1.pdf", "2024/" & q2 & "/index.txt", "2024/" & q2 & "/photo.jpg", "2024/" & q2 & "/q2.pdf"}, Ui.FilesUnder(Target("out")))
            End Sub)
    End Sub

    <Fact>
    Public Sub AppliedTypesLimitTheDownloadToThoseTypes()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                ChooseTypes(form, Sub(dialog)
                                      dialog.ExtensionTextBox.Text = ".jpg, .pdf"
                                      dialog.AddExtensionButton.PerformClick()
                                      dialog.ApplyFilterButton.PerformClick()
                                  End Sub)
                form.chkEmailWise.Checked = True
                ' With chkAttach off and chkApplyFilter on, only the applied .jpg and .pdf types
                ' are saved, so no .txt file appears.
                form.chkAttach.Checked = False
                form.chkApplyFilter.Checked = True
                Ui.Download(form, Target("out"))
                ' Alice's second report.pdf does not replace her first.
                Assert.Equal({"INBOX/alice@example.com/report.pdf", "INBOX/alice@example.com/report.pdf_5/report.pdf", "INBOX/bob@example.org/beach.jpg", "INBOX/bob@example.org/sunset.jpg"}, Ui.FilesUnder(Target("out")))
            End Sub)
    End Sub

    <Fact>
    Public Sub EachDateModeSavesOnlyTheMailsInItsDates()
        Ui.Run(
            Sub()
                ' Work/Projects holds, in this order: 3 Feb 2025 (alice), 24 Dec 2024 (bob), 12 May 2025 (carol).
                Dim form As MailDownloadForm = Ui.ScannedWindow("Projects")
                form.chkEmailWise.Checked = True
                ' Paths from FilesUnder read "Projects/sender/file", so field 1 is the sender
                ' folder; Distinct leaves one entry per sender.
                Dim senders = Function(name As String) Ui.FilesUnder(Target(name)).Select(Function(f) f.Split("/"c)(1)).Distinct().ToArray()

                form.checkFrom.Checked = True
                form.checkTo.Checked = True
                form.DateTimeFrom.Value = New DateTime(2025, 1, 1)
                form.DateTimeTo.Value = New DateTime(2025, 12, 31)
                Ui.Download(form, Target("range"))
                ' Both bounds on: 1 Jan to 31 Dec 2025 keeps alice's 3 Feb and carol's 12 May
                ' mails and drops bob's of 24 Dec 2024.
                Assert.Equal({"alice@example.com", "carol@example.net"}, senders("range"))

                form.checkFrom.Checked = False
                form.DateTimeTo.Value = New DateTime(2025, 3, 1)
                Ui.Download(form, Target("after"))
                ' Only checkTo on, with DateTimeTo at 1 Mar 2025: just carol's 12 May mail is
                ' saved.
                Assert.Equal({"carol@example.net"}, senders("after"))

                form.checkFrom.Checked = True
                form.checkTo.Checked = False
                form.DateTimeFrom.Value = New DateTime(2025, 3, 1)
                Ui.Download(form, Target("before"))
                ' Only checkFrom on, with DateTimeFrom at 1 Mar 2025: alice's 3 Feb and bob's 24
                ' Dec mails are saved, and carol's is not.
                Assert.Equal({"alice@example.com", "bob@example.org"}, senders("before"))

                form.checkTo.Checked = True
                form.DateTimeTo.Value = New DateTime(2025, 1, 1)
                Ui.Boxes.Clear()
                Ui.Download(form, Target("reversed"))
                Assert.Empty(Ui.FilesUnder(Target("reversed")))
                ' A From date of 1 Mar 2025 after a To date of 1 Jan 2025 saves nothing and shows
                ' the wrong-dates message.
                Assert.Contains(UiText.WrongDates(), Ui.Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheUnregisteredCopyStopsAtTwentyAttachments()
        Ui.Run(
            Sub()
                ' INBOX holds 6 attachments; the count goes on across downloads in one window.
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                Dim saved As Integer = 0
                For run As Integer = 1 To 5
                    Ui.Download(form, Target("run" & run))
                    saved += Ui.FilesUnder(Target("run" & run)).Length
                Next
                ' With 6 attachments per run, runs 1 to 3 save 18 and run 4 stops after 2 more to
                ' reach 20. Run 5 saves none, yet every one of the five runs shows the notice.
                Assert.Equal(20, saved)
                Assert.Empty(Ui.FilesUnder(Target("run5")))
                Assert.Equal(Enumerable.Repeat(UiText.TrialLimitNotice(), 5), Ui.Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub DownloadNeedsAnOptionAndACheckedMail()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                form.chkAttach.Checked = False
                Ui.Download(form, Target("none"))
                form.chkAttach.Checked = True
                For Each row As ListViewItem In form.lstMails.Items
                    row.Checked = False
                Next
                Ui.Download(form, Target("unchecked"))
                ' The missing option gives NoOptionSelected and the unchecked mails give
                ' NoFoldersSelected, in that order.
                Assert.Equal({UiText.NoOptionSelected(), UiText.NoFoldersSelected()}, Ui.Boxes)
                ' Neither refused download creates its target folder.
                Assert.False(Directory.Exists(Target("none")) OrElse Directory.Exists(Target("unchecked")))
            End Sub)
    End Sub

    <Fact>
    Public Sub APathLeavingTheTargetFolderIsRefused()
        ' IsWithinFolder is private and Shared, so it is reached through reflection and invoked
        ' with Nothing as the instance.
        Dim isWithinFolder As MethodInfo = GetType(MailDownloadForm).GetMethod("IsWithinFolder", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim within = Function(baseFolder As String, candidate As String) CBool(isWithinFolder.Invoke(Nothing, {baseFolder, candidate}))
        Dim root As String = Path.Combine(Path.GetTempPath(), "out")
        Assert.True(within(root, Path.Combine(root, "alice@example.com")))
        Assert.False(within(root, Path.Combine(root, "..", "elsewhere")))
        ' root & "side" has root's text as a prefix, yet it is a sibling folder. A bare
        ' string-prefix test would accept it, so the method must refuse it.
        Assert.False(within(root, root & "side" & Path.DirectorySeparatorChar & "x"))
    End Sub
End Class
