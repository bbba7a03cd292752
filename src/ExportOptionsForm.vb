''' <summary>
''' Asks what ExportToFile writes: full rows (sender, receiver, subject) or distinct senders.
''' </summary>
Public Class ExportOptionsForm
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        MailDownloadForm.ExportFullRows = FullRowsRadioButton.Checked
        MailDownloadForm.ExportCancelled = False
        Me.Close()
    End Sub

    Private Sub CancelExportButton_Click(sender As Object, e As EventArgs) Handles CancelExportButton.Click
        MailDownloadForm.ExportCancelled = True
        Me.Close()
    End Sub
End Class
