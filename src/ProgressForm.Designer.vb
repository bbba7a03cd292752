<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressForm))
        Me.panelProcess = New System.Windows.Forms.Panel()
        Me.MessagesLabel = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.IconLabel = New System.Windows.Forms.Label()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.panelProcess.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelProcess
        '
        Me.panelProcess.BackColor = System.Drawing.Color.White
        Me.panelProcess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelProcess.Controls.Add(Me.MessagesLabel)
        Me.panelProcess.Controls.Add(Me.ProgressBar2)
        Me.panelProcess.Controls.Add(Me.ProgressBar1)
        Me.panelProcess.Controls.Add(Me.HeaderPanel)
        Me.panelProcess.Controls.Add(Me.StopButton)
        Me.panelProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelProcess.Location = New System.Drawing.Point(0, 0)
        Me.panelProcess.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.panelProcess.Name = UiText.avp()
        Me.panelProcess.Size = New System.Drawing.Size(507, 124)
        Me.panelProcess.TabIndex = 82
        '
        'MessagesLabel
        '
        Me.MessagesLabel.AutoSize = True
        Me.MessagesLabel.Location = New System.Drawing.Point(8, 71)
        Me.MessagesLabel.Name = UiText.avq()
        Me.MessagesLabel.Size = New System.Drawing.Size(215, 17)
        Me.MessagesLabel.TabIndex = 79
        Me.MessagesLabel.Text = UiText.avr()
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(8, 91)
        Me.ProgressBar2.Name = UiText.avs()
        Me.ProgressBar2.Size = New System.Drawing.Size(489, 24)
        Me.ProgressBar2.TabIndex = 78
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.DarkRed
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 92)
        Me.ProgressBar1.Name = UiText.avt()
        Me.ProgressBar1.Size = New System.Drawing.Size(489, 23)
        Me.ProgressBar1.TabIndex = 77
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.IconLabel)
        Me.HeaderPanel.Location = New System.Drawing.Point(8, 10)
        Me.HeaderPanel.Name = UiText.aev()
        Me.HeaderPanel.Size = New System.Drawing.Size(392, 48)
        Me.HeaderPanel.TabIndex = 76
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font(UiText.aeo(), 8.25!)
        Me.TitleLabel.ForeColor = System.Drawing.Color.Black
        Me.TitleLabel.Location = New System.Drawing.Point(50, 8)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = UiText.aqx()
        Me.TitleLabel.Size = New System.Drawing.Size(152, 13)
        Me.TitleLabel.TabIndex = 75
        Me.TitleLabel.Text = UiText.aqy()
        '
        'IconLabel
        '
        Me.IconLabel.Image = CType(resources.GetObject(UiText.aey()), System.Drawing.Image)
        Me.IconLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.IconLabel.Location = New System.Drawing.Point(10, 6)
        Me.IconLabel.Name = UiText.aez()
        Me.IconLabel.Size = New System.Drawing.Size(34, 31)
        Me.IconLabel.TabIndex = 74
        '
        'StopButton
        '
        Me.StopButton.Font = New System.Drawing.Font(UiText.aek(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopButton.Location = New System.Drawing.Point(406, 9)
        Me.StopButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.StopButton.Name = UiText.avu()
        Me.StopButton.Size = New System.Drawing.Size(91, 49)
        Me.StopButton.TabIndex = 60
        Me.StopButton.Text = UiText.avv()
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.panelProcess)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MainPanel.Name = UiText.aej()
        Me.MainPanel.Size = New System.Drawing.Size(509, 126)
        Me.MainPanel.TabIndex = 83
        '
        'ProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Honeydew
        Me.ClientSize = New System.Drawing.Size(509, 126)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainPanel)
        Me.Font = New System.Drawing.Font(UiText.ahj(), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = UiText.avw()
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = UiText.avx()
        Me.panelProcess.ResumeLayout(False)
        Me.panelProcess.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents panelProcess As System.Windows.Forms.Panel
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents IconLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents MessagesLabel As System.Windows.Forms.Label
End Class
