''' <summary>
''' Lets the user build a list of attachment extensions in DownloadExtensionList, either from
''' ExtensionList or from typed text, without adding duplicates. Apply copies that list into
''' MailDownloadForm.SelectedExtensions, sets ExtensionsApplied and closes; Remove All clears the
''' shared collection at once.
''' </summary>
Public Class ExtensionFilterForm
    Private Sub btnClose(sender As Object, e As EventArgs) Handles CancelFilterButton.Click
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles AddButton.Click


        For Each itm As ListViewItem In ExtensionList.SelectedItems
            ' Items are added with the extension as their key, so this key lookup finds
            ' duplicates, and the ListView key match ignores case.
            If DownloadExtensionList.Items.ContainsKey(itm.Text) = False Then  'checking for duplicates

                DownloadExtensionList.Items.Add(itm.Text, itm.Text, 0)

            End If
        Next

    End Sub

    Private Sub btnAllAdd_Click(sender As Object, e As EventArgs) Handles AddAllButton.Click

        For Each itm As ListViewItem In ExtensionList.Items
            If DownloadExtensionList.Items.ContainsKey(itm.Text) = False Then  'checking for duplicates
                DownloadExtensionList.Items.Add(itm.Text, itm.Text, 0)

            End If
        Next
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click

        For Each itmm As ListViewItem In DownloadExtensionList.SelectedItems
            itmm.Remove()
        Next
    End Sub

    Private Sub btnRemoveAll_Click(sender As Object, e As EventArgs) Handles RemoveAllButton.Click
        DownloadExtensionList.Items.Clear()
        ' Unlike the other edits, this empties the shared collection straight away rather than
        ' waiting for Apply.
        MailDownloadForm.SelectedExtensions.Clear()
    End Sub


    Private Sub btnAttachFilterApply_Click(sender As Object, e As EventArgs) Handles ApplyFilterButton.Click
        ' SelectedExtensions is filled afresh, so it holds just the listed extensions, once each.
        MailDownloadForm.SelectedExtensions.Clear()
        For Each set1 As ListViewItem In DownloadExtensionList.Items
            MailDownloadForm.SelectedExtensions.Add(set1.Text)
        Next

        ' This is the only place the flag is set, so closing through Cancel leaves it unchanged.
        MailDownloadForm.ExtensionsApplied = True

        Me.Close()

    End Sub
    Private Sub btnAddExtension_Click(sender As Object, e As EventArgs) Handles AddExtensionButton.Click

        Dim splitChar() As String = {UiText.USCAttachmentFilters_Designer_00152, UiText.USCAttachmentFilters_Designer_00153}
        ' Empty pieces between separators are dropped, but the pieces are not trimmed, so any
        ' spaces stay part of the extension.
        Dim arrayExt() As String = ExtensionTextBox.Text.Split(splitChar, StringSplitOptions.RemoveEmptyEntries)


        For Each itm As String In arrayExt
            If DownloadExtensionList.Items.ContainsKey(itm) = False Then  'checking for duplicates
                DownloadExtensionList.Items.Add(itm, itm, 0)
            End If
        Next
    End Sub


End Class
