''' <summary>
''' On load, the list is cleared and a worker thread adds one four-column row for each entry of
''' MailDownloadForm.SharedMessageRows, then shows the entry count in the total label. Rows whose
''' second value equals UiText.StatusSaved() are coloured midnight blue and all others maroon.
''' Double-clicking a row passes its fourth column to Process.Start.
''' </summary>
Public Class LogViewerForm

    ''' <summary>
    ''' Same signature as AddLogRow, so AddLogRow can invoke itself through it on the UI thread.
    ''' </summary>
    Delegate Sub AddLogRowHandler(ByVal lst As ListView, ByVal PASSEDVAL1 As String, ByVal PASSEDVAL2 As String, ByVal PASSEDVAL3 As String, ByVal PASSEDVAL4 As String)

#Region "Form Event"
    Private Sub LogViewerForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LogListView.Items.Clear()


        Dim bg As New Threading.Thread(AddressOf LoadLogFile)

        bg.Start()

        ' Checked only once, right after Start, so DoEvents runs at most once and the load handler
        ' does not wait for the thread.
        If bg.IsAlive Then
            Application.DoEvents()
        End If



    End Sub
#End Region

#Region "Function"
    Sub LoadLogFile()
        For Each item In MailDownloadForm.SharedMessageRows
            AddLogRow(LogListView, item(0), item(1), item(2), item(3))
        Next
        ' The total is the shared collection's count, not the number of list items.
        Me.Invoke(New MethodInvoker(Sub() TotalLabel.Text = MailDownloadForm.SharedMessageRows.Count))
    End Sub
    Sub AddLogRow(lst As ListView, PassVal1 As String, PassVal2 As String, PassVal3 As String, PassVal4 As String)
        ' LoadLogFile runs on a worker thread, so the call is marshalled to the UI thread through
        ' the list whose InvokeRequired is asked, as the total is through the form. Invoke waits,
        ' so rows are added in log order.
        If lst.InvokeRequired Then
            Dim d As New AddLogRowHandler(AddressOf AddLogRow)
            lst.Invoke(d, New Object() {lst, PassVal1, PassVal2, PassVal3, PassVal4})
        Else
            lst.Items.Add(PassVal1)
            ' Count - 1 addresses the item just added at the end.
            lst.Items(LogListView.Items.Count - 1).SubItems.Add(PassVal2)
            lst.Items(LogListView.Items.Count - 1).SubItems.Add(PassVal3)
            lst.Items(LogListView.Items.Count - 1).SubItems.Add(PassVal4)
            If PassVal2 = UiText.StatusSaved() Then
                lst.Items(LogListView.Items.Count - 1).ForeColor = Color.MidnightBlue
            Else
                lst.Items(LogListView.Items.Count - 1).ForeColor = Color.Maroon
            End If
        End If
    End Sub

#End Region

#Region "List Event"
    Private Sub LogListView_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles LogListView.MouseDoubleClick
        Try
            ' With no selection, SelectedItems(0) throws, and that or any Process.Start failure is
            ' ignored.
            Process.Start(LogListView.SelectedItems(0).SubItems.Item(3).Text)
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
