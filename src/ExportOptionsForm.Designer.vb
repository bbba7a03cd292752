<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ExportOptionsForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FullRowsRadioButton = New System.Windows.Forms.RadioButton()
        Me.SendersRadioButton = New System.Windows.Forms.RadioButton()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelExportButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.FullRowsRadioButton.Name = "FullRowsRadioButton"
        Me.FullRowsRadioButton.Location = New System.Drawing.Point(10, 10)
        Me.FullRowsRadioButton.Size = New System.Drawing.Size(280, 20)
        Me.FullRowsRadioButton.Text = "Sender, receiver and subject"
        Me.Controls.Add(Me.FullRowsRadioButton)
        Me.SendersRadioButton.Name = "SendersRadioButton"
        Me.SendersRadioButton.Location = New System.Drawing.Point(10, 34)
        Me.SendersRadioButton.Size = New System.Drawing.Size(280, 20)
        Me.SendersRadioButton.Text = "Distinct senders only"
        Me.Controls.Add(Me.SendersRadioButton)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Location = New System.Drawing.Point(100, 80)
        Me.OkButton.Size = New System.Drawing.Size(90, 28)
        Me.OkButton.Text = "OK"
        Me.Controls.Add(Me.OkButton)
        Me.CancelExportButton.Name = "CancelExportButton"
        Me.CancelExportButton.Location = New System.Drawing.Point(200, 80)
        Me.CancelExportButton.Size = New System.Drawing.Size(90, 28)
        Me.CancelExportButton.Text = "Cancel"
        Me.Controls.Add(Me.CancelExportButton)
        Me.FullRowsRadioButton.Checked = True
        Me.ClientSize = New System.Drawing.Size(300, 120)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportOptionsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export senders"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents FullRowsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SendersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelExportButton As System.Windows.Forms.Button
End Class
