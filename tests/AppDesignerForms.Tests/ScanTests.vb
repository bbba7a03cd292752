Imports System.Reflection

''' <summary>
''' Tests scanning through Ui.Connect and Ui.Scan against the test server's INBOX, Sent Mail and
''' 2024 folders. The checks cover rows, counters, message texts and the progress window.
''' </summary>
Public Class ScanTests
    <Fact>
    Public Sub ScanListsEachMailWithAttachmentsAsOneCheckedRow()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form)
                ' Only mails whose subjects match one of the comma-separated terms are listed. The
                ' match ignores case, since "Report draft" matches "report".
                form.txtFilter.Text = "report, photos"
                Ui.Scan(form, "INBOX")
                ' Each row is flattened to its cells joined by "|", so the whole row is compared
                ' in one string.
                Dim rows = form.lstMails.Items.Cast(Of ListViewItem).Select(Function(row) String.Join("|", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))).ToArray()
                Assert.Equal({
                    "1|2|alice@example.com|tester@localhost|Quarterly report|" & CStr(New DateTime(2025, 3, 14, 9, 30, 0)) & "|1|INBOX",
                    "2|2|bob@example.org|tester@localhost,carol@example.net|Holiday photos|" & CStr(New DateTime(2024, 11, 2, 16, 45, 0)) & "|2|INBOX",
                    "3|2|alice@example.com|tester@localhost|Report draft|" & CStr(New DateTime(2024, 6, 5, 8, 15, 0)) & "|4|INBOX"}, rows)
                Assert.All(form.lstMails.Items.Cast(Of ListViewItem), Sub(row) Assert.True(row.Checked))
                ' Rows are numbered consecutively, but the item key is folder, slash and UID, and
                ' column 6 holds the UID. The third row is UID 4, so its key ends in 4.
                Assert.Equal("4", form.lstMails.Items("INBOX" & UiText.Slash() & "4").SubItems(6).Text)
                ' Three listed mails carry six attachments between them.
                Assert.Equal("3", form.lblAttachEmail.Text)
                Assert.Equal("6", form.lblAttachment.Text)
                Assert.Equal({UiText.DoneMessage()}, Ui.Boxes)
                ' The progress window is gone once the scan has finished.
                Assert.Empty(Application.OpenForms.OfType(Of ProgressForm))
            End Sub)
    End Sub

    <Fact>
    Public Sub ScanFindsTheFoldersOfTheSecondAndThirdLevel()
        Ui.Run(
            Sub()
                ' Nodes.Find searches the whole tree, so a folder below the top level can be
                ' checked by its name.
                Dim form As MailDownloadForm = Ui.ScannedWindow("Sent Mail")
                Assert.Equal({"Re: Quarterly report", "Photos from the trip"}, Ui.Column(form, 4))
                Assert.Equal({"Sent Mail", "Sent Mail"}, Ui.Column(form, 7))
                form.btnClearEmails.PerformClick()
                ' Unchecking every folder makes the next scan read only the 2024 folder.
                form.btnUnSelAllFolder.PerformClick()
                Ui.Scan(form, "2024")
                Assert.Equal({"Archive Q1", "Archive Q2"}, Ui.Column(form, 4))
                Assert.Equal("5", form.lblAttachment.Text)
                ' Sent Mail's UIds 1 and 2 are those of 2024's rows too; each mail keeps its own row.
                Ui.Scan(form, "Sent Mail")
                Assert.Equal({"Archive Q1", "Archive Q2", "Re: Quarterly report", "Photos from the trip"}, Ui.Column(form, 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub ScanWithNoFolderCheckedSaysSoAndAddsNoRow()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form)
                ' With no folder checked, the scan still ends with the done message, which Ui.Scan
                ' waits for.
                Ui.Scan(form)
                Assert.Equal({UiText.NoFolderSelected(), UiText.DoneMessage()}, Ui.Boxes)
                Assert.Equal(0, form.lstMails.Items.Count)
                Assert.Empty(Application.OpenForms.OfType(Of ProgressForm))
            End Sub)
    End Sub

    <Fact>
    Public Sub StopEndsTheScanBetweenMailsAndTheNextScanGoesOn()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form)
                ' The handler is declared before it is assigned so that the lambda can remove
                ' itself. It then presses Stop only on the first row.
                Dim stopOnce As ItemCheckedEventHandler = Nothing
                stopOnce = Sub(sender, e)
                               RemoveHandler form.lstMails.ItemChecked, stopOnce
                               Application.OpenForms.OfType(Of ProgressForm).Single().StopButton.PerformClick()
                           End Sub
                AddHandler form.lstMails.ItemChecked, stopOnce
                Ui.Scan(form, "INBOX")
                ' Stopping after the first added row leaves one row and shows UiText.avy() before
                ' the done message.
                Assert.Equal({"Quarterly report"}, Ui.Column(form, 4))
                Assert.Equal({UiText.avy(), UiText.DoneMessage()}, Ui.Boxes)
                Ui.Scan(form, "INBOX")
                ' The rescan completes the list without listing the first mail a second time.
                Assert.Equal({"Quarterly report", "Holiday photos", "Report draft"}, Ui.Column(form, 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub AColumnClickSortsTheRowsAndASecondReversesThem()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.ScannedWindow("INBOX")
                ' OnColumnClick is protected, so it is invoked through reflection to raise
                ' ColumnClick as a header click would.
                Dim clickColumn = Sub(column As Integer) GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.lstMails, {New ColumnClickEventArgs(column)})
                clickColumn(4)
                ' The first click sorts the subjects in ascending order, and the second click
                ' reverses that order.
                Assert.Equal({"Holiday photos", "Quarterly report", "Report draft"}, Ui.Column(form, 4))
                clickColumn(4)
                Assert.Equal({"Report draft", "Quarterly report", "Holiday photos"}, Ui.Column(form, 4))
                ' The sender filter rebuilds the list by row index; each row keeps its own cells.
                form.ApplySenderFilter()
                Assert.Equal({"Report draft", "Quarterly report", "Holiday photos"}, Ui.Column(form, 4))
                ' Each sender stays with its own subject after the rebuild.
                Assert.Equal({"alice@example.com", "alice@example.com", "bob@example.org"}, Ui.Column(form, 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheListAndTheSameFolderCanBeScannedAgain()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                form.btnClearEmails.PerformClick()
                ' The box is only counted once Ui's timer has recorded it, so the test waits for
                ' it, up to 30 seconds.
                Ui.WaitUntil(Function() Ui.Boxes.Count = 1)
                Assert.Equal(UiText.ListEmptyMessage(), Ui.Boxes(0))
                Ui.Connect(form)
                Ui.Scan(form, "INBOX")
                ' Answering No keeps all three rows.
                Ui.Answer = DialogResult.No
                form.btnClearEmails.PerformClick()
                Assert.Equal(3, form.lstMails.Items.Count)
                Ui.Answer = DialogResult.Yes
                form.btnClearEmails.PerformClick()
                Assert.Equal(0, form.lstMails.Items.Count)
                ' Clearing resets both counters to "0".
                Assert.Equal({"0", "0"}, {form.lblAttachEmail.Text, form.lblAttachment.Text})
                Ui.Scan(form, "INBOX")
                Assert.Equal(3, form.lstMails.Items.Count)
                ' The counter shows 6 again rather than 12, because the earlier clear reset it.
                Assert.Equal("6", form.lblAttachment.Text)
            End Sub)
    End Sub
End Class
