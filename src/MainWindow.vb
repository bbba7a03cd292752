''' <summary>
''' Holds the program's forms, one of each, the way My.Forms does, and starts the main window.
''' </summary>
Public Module MainWindow
    Private _mainForm As MailDownloadForm
    Private _optionsForm As ExtensionFilterForm
    Private _filterForm As ListFilterForm
    Private _exportOptionsForm As ExportOptionsForm

    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(ui())
    End Sub

    Public Function ui() As MailDownloadForm
        If _mainForm Is Nothing OrElse _mainForm.IsDisposed Then _mainForm = New MailDownloadForm()
        Return _mainForm
    End Function

    Public Function GetOptionsForm() As ExtensionFilterForm
        If _optionsForm Is Nothing OrElse _optionsForm.IsDisposed Then _optionsForm = New ExtensionFilterForm()
        Return _optionsForm
    End Function

    Public Function GetFilterForm() As ListFilterForm
        If _filterForm Is Nothing OrElse _filterForm.IsDisposed Then _filterForm = New ListFilterForm()
        Return _filterForm
    End Function

    Public Function GetExportOptionsForm() As ExportOptionsForm
        If _exportOptionsForm Is Nothing OrElse _exportOptionsForm.IsDisposed Then _exportOptionsForm = New ExportOptionsForm()
        Return _exportOptionsForm
    End Function
End Module
