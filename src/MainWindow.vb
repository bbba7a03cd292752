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
        Return Instance(_mainForm)
    End Function

    Public Function GetOptionsForm() As ExtensionFilterForm
        Return Instance(_optionsForm)
    End Function

    Public Function GetFilterForm() As ListFilterForm
        Return Instance(_filterForm)
    End Function

    Public Function GetExportOptionsForm() As ExportOptionsForm
        Return Instance(_exportOptionsForm)
    End Function

    ''' <summary>The form kept in the field, made anew when there is none or it was closed for good.</summary>
    Private Function Instance(Of T As {Form, New})(ByRef form As T) As T
        If form Is Nothing OrElse form.IsDisposed Then form = New T()
        Return form
    End Function
End Module
