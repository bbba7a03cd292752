Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's steps on one Windows Forms thread, as a user's clicks would run, answers the
''' message boxes the program shows (from any thread) and keeps their texts.
''' </summary>
Public Module Ui
    Public ReadOnly Boxes As New List(Of String)
    Public Answer As DialogResult
    Private _dialogHandler As Func(Of Form, Boolean)
    ''' <summary>Handles the program's other modal dialogs; True once a dialog is dealt with.</summary>
    Public Property DialogHandler As Func(Of Form, Boolean)
        Get
            Return _dialogHandler
        End Get
        Set(value As Func(Of Form, Boolean))
            _dialogHandler = value
            _handled.Clear()
        End Set
    End Property
    Private DialogFailure As Exception
    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "AppDesignerForms.Tests")
    Private _host As Form
    Private ReadOnly _handled As New HashSet(Of Form)

    Public Sub Run(body As Action)
        SyncLock Boxes
            If _host Is Nothing Then Start()
        End SyncLock
        Dim failure As Exception = Nothing
        _host.Invoke(New MethodInvoker(
            Sub()
                Boxes.Clear()
                Answer = DialogResult.Yes
                DialogHandler = Nothing
                DialogFailure = Nothing
                If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
                Directory.CreateDirectory(DataFolder)
                MailDownloadForm.AppDataDirectory = Path.Combine(DataFolder, "settings")
                Try
                    body()
                    If DialogFailure IsNot Nothing Then ExceptionDispatchInfo.Capture(DialogFailure).Throw()
                Catch ex As Exception
                    failure = ex
                Finally
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If f IsNot _host Then f.Dispose()
                    Next
                    MainWindow.ui().Dispose()
                    MainWindow.GetOptionsForm().Dispose()
                    MainWindow.GetFilterForm().Dispose()
                    MainWindow.GetExportOptionsForm().Dispose()
                    AppSettings.IsRegistered = False
                    MailDownloadForm.ExtensionsApplied = False
                End Try
            End Sub))
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Start()
        Environment.SetEnvironmentVariable("IMAP_HOST", "localhost")
        Dim ready As New ManualResetEvent(False)
        Dim thread As New Thread(
            Sub()
                _host = New Form()
                Dim handle As IntPtr = _host.Handle
                Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf AnswerDialogs
                timer.Start()
                ready.Set()
                Application.Run()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ready.WaitOne()
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        _handled.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If _handled.Contains(f) OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                _handled.Add(f)
                Boxes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim result As DialogResult = Answer
                f.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = result))
            ElseIf f.Modal AndAlso DialogHandler IsNot Nothing Then
                Try
                    If DialogHandler(f) Then _handled.Add(f)
                Catch ex As Exception
                    _handled.Add(f)
                    DialogFailure = ex
                    f.Close()
                End Try
            End If
        Next
    End Sub

    Public Sub WaitUntil(condition As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Public Sub Pump(milliseconds As Integer)
        Dim limit As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        WaitUntil(Function() DateTime.Now > limit)
    End Sub

    ''' <summary>The main window as the program opens it, with its Load run.</summary>
    Public Function OpenMainWindow() As MailDownloadForm
        Dim form As MailDownloadForm = MainWindow.ui()
        form.Show()
        Return form
    End Function

    ''' <summary>Types the test account and presses Connect; waits for the tree or a message.</summary>
    Public Sub Connect(form As MailDownloadForm, Optional password As String = "secret")
        form.txtLogin.Text = "tester"
        form.txtPassword.Text = password
        Dim boxesBefore As Integer = Boxes.Count
        form.btnGetFolders.PerformClick()
        WaitUntil(Function() Boxes.Count > boxesBefore OrElse {"INBOX", "2024", "Sent Mail"}.All(Function(name) form.TreeView1.Nodes.Find(name, True).Length > 0))
        ' An answered box closes on the loader's own thread, and Mono's X11 driver can hang for good
        ' if a window is made meanwhile.
        WaitUntil(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm"))
        ' The loader may still be asking for the last folder's subfolders.
        Pump(300)
    End Sub

    ''' <summary>Checks the named folders and presses Scan; waits until the worker has closed its done message.</summary>
    Public Sub Scan(form As MailDownloadForm, ParamArray folders As String())
        For Each name As String In folders
            form.TreeView1.Nodes.Find(name, True)(0).Checked = True
        Next
        Dim boxesBefore As Integer = Boxes.Count
        form.btnStart.PerformClick()
        ' The worker marks the scan finished after its done box has closed on that thread; the
        ' window's close and Mono's X11 driver rely on that.
        Dim finished As FieldInfo = GetType(MailDownloadForm).GetField("_isFinished", BindingFlags.NonPublic Or BindingFlags.Instance)
        WaitUntil(Function() Boxes.Skip(boxesBefore).Contains(UiText.DoneMessage()) AndAlso CBool(finished.GetValue(form)))
    End Sub

    ''' <summary>Opens the main window, connects and scans the named folders; the boxes so far are cleared.</summary>
    Public Function ScannedWindow(ParamArray folders As String()) As MailDownloadForm
        Dim form As MailDownloadForm = OpenMainWindow()
        Connect(form)
        Scan(form, folders)
        Boxes.Clear()
        Return form
    End Function

    ''' <summary>Opens the download options, sets the target folder and presses Start.</summary>
    Public Sub Download(form As MailDownloadForm, target As String)
        form.btnSaveOption.PerformClick()
        form.txtPath.Text = target
        form.SavBtn.PerformClick()
    End Sub

    ''' <summary>The files under a folder, relative to it, sorted, with "/" between parts.</summary>
    Public Function FilesUnder(folder As String) As String()
        If Not Directory.Exists(folder) Then Return {}
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(folder.Length + 1).Replace("\", "/")).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Public Function Column(form As MailDownloadForm, index As Integer) As String()
        Return form.lstMails.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems(index).Text).ToArray()
    End Function
End Module
