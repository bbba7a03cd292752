''' <summary>
''' Checks that the program's start returns the same main window MainWindow.ui() gives, with the
''' first query checked, the Desktop as target path and eight columns.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub TheProgramsStartBuildsTheMainWindowAndRunsItsLoad()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Assert.Same(form, MainWindow.ui())
                Assert.True(form.lstQuery.Items(0).Checked)
                Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), form.txtPath.Text)
                Assert.Equal(8, form.lstMails.Columns.Count)
            End Sub)
    End Sub
End Class
