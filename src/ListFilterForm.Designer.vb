<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ListFilterForm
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
        Me.EndingLabel = New System.Windows.Forms.Label()
        Me.EndingTextBox = New System.Windows.Forms.TextBox()
        Me.IncludeModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.EndingExcludeLabel = New System.Windows.Forms.Label()
        Me.EndingExcludeTextBox = New System.Windows.Forms.TextBox()
        Me.EndingFilterButton = New System.Windows.Forms.Button()
        Me.SenderLabel = New System.Windows.Forms.Label()
        Me.SenderTextBox = New System.Windows.Forms.TextBox()
        Me.SenderExcludeLabel = New System.Windows.Forms.Label()
        Me.SenderExcludeTextBox = New System.Windows.Forms.TextBox()
        Me.SenderFilterButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.EndingLabel.Name = "EndingLabel"
        Me.EndingLabel.Location = New System.Drawing.Point(10, 10)
        Me.EndingLabel.Size = New System.Drawing.Size(400, 16)
        Me.EndingLabel.Text = "Addresses ending with (, or ; between entries)"
        Me.Controls.Add(Me.EndingLabel)
        Me.EndingTextBox.Name = "EndingTextBox"
        Me.EndingTextBox.Location = New System.Drawing.Point(10, 28)
        Me.EndingTextBox.Size = New System.Drawing.Size(400, 20)
        Me.Controls.Add(Me.EndingTextBox)
        Me.IncludeModeCheckBox.Name = "IncludeModeCheckBox"
        Me.IncludeModeCheckBox.Location = New System.Drawing.Point(10, 52)
        Me.IncludeModeCheckBox.Size = New System.Drawing.Size(200, 20)
        Me.IncludeModeCheckBox.Text = "Keep the matching rows"
        Me.Controls.Add(Me.IncludeModeCheckBox)
        Me.EndingExcludeLabel.Name = "EndingExcludeLabel"
        Me.EndingExcludeLabel.Location = New System.Drawing.Point(10, 76)
        Me.EndingExcludeLabel.Size = New System.Drawing.Size(400, 16)
        Me.EndingExcludeLabel.Text = "Addresses not ending with"
        Me.Controls.Add(Me.EndingExcludeLabel)
        Me.EndingExcludeTextBox.Name = "EndingExcludeTextBox"
        Me.EndingExcludeTextBox.Location = New System.Drawing.Point(10, 94)
        Me.EndingExcludeTextBox.Size = New System.Drawing.Size(290, 20)
        Me.Controls.Add(Me.EndingExcludeTextBox)
        Me.EndingFilterButton.Name = "EndingFilterButton"
        Me.EndingFilterButton.Location = New System.Drawing.Point(310, 92)
        Me.EndingFilterButton.Size = New System.Drawing.Size(100, 24)
        Me.EndingFilterButton.Text = "Filter"
        Me.Controls.Add(Me.EndingFilterButton)
        Me.SenderLabel.Name = "SenderLabel"
        Me.SenderLabel.Location = New System.Drawing.Point(10, 130)
        Me.SenderLabel.Size = New System.Drawing.Size(400, 16)
        Me.SenderLabel.Text = "Senders containing"
        Me.Controls.Add(Me.SenderLabel)
        Me.SenderTextBox.Name = "SenderTextBox"
        Me.SenderTextBox.Location = New System.Drawing.Point(10, 148)
        Me.SenderTextBox.Size = New System.Drawing.Size(400, 20)
        Me.Controls.Add(Me.SenderTextBox)
        Me.SenderExcludeLabel.Name = "SenderExcludeLabel"
        Me.SenderExcludeLabel.Location = New System.Drawing.Point(10, 174)
        Me.SenderExcludeLabel.Size = New System.Drawing.Size(400, 16)
        Me.SenderExcludeLabel.Text = "Senders not containing"
        Me.Controls.Add(Me.SenderExcludeLabel)
        Me.SenderExcludeTextBox.Name = "SenderExcludeTextBox"
        Me.SenderExcludeTextBox.Location = New System.Drawing.Point(10, 192)
        Me.SenderExcludeTextBox.Size = New System.Drawing.Size(290, 20)
        Me.Controls.Add(Me.SenderExcludeTextBox)
        Me.SenderFilterButton.Name = "SenderFilterButton"
        Me.SenderFilterButton.Location = New System.Drawing.Point(310, 190)
        Me.SenderFilterButton.Size = New System.Drawing.Size(100, 24)
        Me.SenderFilterButton.Text = "Filter"
        Me.Controls.Add(Me.SenderFilterButton)
        Me.IncludeModeCheckBox.Checked = True
        Me.ClientSize = New System.Drawing.Size(420, 250)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ListFilterForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filter list"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents EndingLabel As System.Windows.Forms.Label
    Friend WithEvents EndingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IncludeModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EndingExcludeLabel As System.Windows.Forms.Label
    Friend WithEvents EndingExcludeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EndingFilterButton As System.Windows.Forms.Button
    Friend WithEvents SenderLabel As System.Windows.Forms.Label
    Friend WithEvents SenderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SenderExcludeLabel As System.Windows.Forms.Label
    Friend WithEvents SenderExcludeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SenderFilterButton As System.Windows.Forms.Button
End Class
