''' <summary>
''' Progress dialog whose Stop button, after a Yes answer, sets the _cancelRequested flag that
''' OnScanClick clears before each scan.
''' </summary>
Public Class ProgressForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub StopButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopButton.Click
        Dim result As DialogResult = MessageBox.Show(UiText.avy(), UiText.avz(), MessageBoxButtons.YesNo)

        If result = Windows.Forms.DialogResult.Yes Then
            MainWindow.ui()._cancelRequested = True
        End If

    End Sub
End Class
