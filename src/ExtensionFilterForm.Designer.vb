<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtensionFilterForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00100)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00101)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00102)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00103)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00104)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00105)
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00106)
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00107)
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00108)
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00109)
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00111)
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00112)
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00113)
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00114)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00115)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00116)
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(UiText.USCAttachmentFilters_Designer_00117)
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.ExtensionTab = New System.Windows.Forms.TabPage()
        Me.ListLabel = New System.Windows.Forms.Label()
        Me.ExtensionListLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.CancelFilterButton = New System.Windows.Forms.Button()
        Me.ApplyFilterButton = New System.Windows.Forms.Button()
        Me.RemoveAllButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.AddAllButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DownloadExtensionList = New System.Windows.Forms.ListView()
        Me.DownloadExtensionColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ExtensionList = New System.Windows.Forms.ListView()
        Me.ExtensionColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AddExtensionButton = New System.Windows.Forms.Button()
        Me.ExtensionLabel = New System.Windows.Forms.Label()
        Me.ExtensionTextBox = New System.Windows.Forms.TextBox()
        Me.MainLayout.SuspendLayout()
        Me.Tabs.SuspendLayout()
        Me.ExtensionTab.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayout.Controls.Add(Me.Tabs, 0, 0)
        Me.MainLayout.Controls.Add(Me.ButtonPanel, 0, 1)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = UiText.USCAttachmentFilters_Designer_00118
        Me.MainLayout.RowCount = 2
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 88.17204!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.82796!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayout.Size = New System.Drawing.Size(612, 441)
        Me.MainLayout.TabIndex = 0
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.ExtensionTab)
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.Location = New System.Drawing.Point(3, 3)
        Me.Tabs.Name = UiText.USCAttachmentFilters_Designer_00119
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(606, 382)
        Me.Tabs.TabIndex = 1
        '
        'ExtensionTab
        '
        Me.ExtensionTab.Controls.Add(Me.AddExtensionButton)
        Me.ExtensionTab.Controls.Add(Me.ExtensionLabel)
        Me.ExtensionTab.Controls.Add(Me.ExtensionTextBox)
        Me.ExtensionTab.Controls.Add(Me.RemoveAllButton)
        Me.ExtensionTab.Controls.Add(Me.RemoveButton)
        Me.ExtensionTab.Controls.Add(Me.AddAllButton)
        Me.ExtensionTab.Controls.Add(Me.AddButton)
        Me.ExtensionTab.Controls.Add(Me.DownloadExtensionList)
        Me.ExtensionTab.Controls.Add(Me.ExtensionList)
        Me.ExtensionTab.Controls.Add(Me.ListLabel)
        Me.ExtensionTab.Controls.Add(Me.ExtensionListLabel)
        Me.ExtensionTab.Location = New System.Drawing.Point(4, 22)
        Me.ExtensionTab.Name = UiText.USCAttachmentFilters_Designer_00120
        Me.ExtensionTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ExtensionTab.Size = New System.Drawing.Size(598, 356)
        Me.ExtensionTab.TabIndex = 1
        Me.ExtensionTab.Text = UiText.USCAttachmentFilters_Designer_00121
        Me.ExtensionTab.UseVisualStyleBackColor = True
        '
        'ListLabel
        '
        Me.ListLabel.Font = New System.Drawing.Font(UiText.USCAttachmentFilters_Designer_00122, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListLabel.Location = New System.Drawing.Point(3, 8)
        Me.ListLabel.Name = UiText.USCAttachmentFilters_Designer_00123
        Me.ListLabel.Size = New System.Drawing.Size(147, 20)
        Me.ListLabel.TabIndex = 79
        Me.ListLabel.Text = UiText.USCAttachmentFilters_Designer_00124
        '
        'ExtensionListLabel
        '
        Me.ExtensionListLabel.Font = New System.Drawing.Font(UiText.USCAttachmentFilters_Designer_00122, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtensionListLabel.Location = New System.Drawing.Point(353, 8)
        Me.ExtensionListLabel.Name = UiText.USCAttachmentFilters_Designer_00125
        Me.ExtensionListLabel.Size = New System.Drawing.Size(232, 17)
        Me.ExtensionListLabel.TabIndex = 81
        Me.ExtensionListLabel.Text = UiText.USCAttachmentFilters_Designer_00126
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.CancelFilterButton)
        Me.ButtonPanel.Controls.Add(Me.ApplyFilterButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPanel.Location = New System.Drawing.Point(3, 391)
        Me.ButtonPanel.Name = UiText.USCAttachmentFilters_Designer_00127
        Me.ButtonPanel.Size = New System.Drawing.Size(606, 47)
        Me.ButtonPanel.TabIndex = 2
        '
        'CancelFilterButton
        '
        Me.CancelFilterButton.Font = New System.Drawing.Font(UiText.Global_00097, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelFilterButton.ForeColor = System.Drawing.Color.DarkRed
        Me.CancelFilterButton.Location = New System.Drawing.Point(351, 6)
        Me.CancelFilterButton.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CancelFilterButton.Name = UiText.USCAttachmentFilters_Designer_00128
        Me.CancelFilterButton.Size = New System.Drawing.Size(122, 34)
        Me.CancelFilterButton.TabIndex = 118
        Me.CancelFilterButton.Text = UiText.USCAttachmentFilters_Designer_00129
        Me.CancelFilterButton.UseVisualStyleBackColor = True
        '
        'ApplyFilterButton
        '
        Me.ApplyFilterButton.Font = New System.Drawing.Font(UiText.USCAttachmentFilters_Designer_00130, 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyFilterButton.ForeColor = System.Drawing.Color.DarkRed
        Me.ApplyFilterButton.Location = New System.Drawing.Point(481, 5)
        Me.ApplyFilterButton.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ApplyFilterButton.Name = UiText.USCAttachmentFilters_Designer_00131
        Me.ApplyFilterButton.Size = New System.Drawing.Size(122, 36)
        Me.ApplyFilterButton.TabIndex = 117
        Me.ApplyFilterButton.Text = UiText.USCAttachmentFilters_Designer_00132
        Me.ApplyFilterButton.UseVisualStyleBackColor = True
        '
        'RemoveAllButton
        '
        Me.RemoveAllButton.Location = New System.Drawing.Point(264, 141)
        Me.RemoveAllButton.Name = UiText.USCAttachmentFilters_Designer_00133
        Me.RemoveAllButton.Size = New System.Drawing.Size(75, 23)
        Me.RemoveAllButton.TabIndex = 83
        Me.RemoveAllButton.Text = UiText.USCAttachmentFilters_Designer_00134
        Me.RemoveAllButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(264, 112)
        Me.RemoveButton.Name = UiText.USCAttachmentFilters_Designer_00135
        Me.RemoveButton.Size = New System.Drawing.Size(75, 23)
        Me.RemoveButton.TabIndex = 83
        Me.RemoveButton.Text = UiText.USCAttachmentFilters_Designer_00136
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'AddAllButton
        '
        Me.AddAllButton.Location = New System.Drawing.Point(264, 83)
        Me.AddAllButton.Name = UiText.USCAttachmentFilters_Designer_00137
        Me.AddAllButton.Size = New System.Drawing.Size(75, 23)
        Me.AddAllButton.TabIndex = 83
        Me.AddAllButton.Text = UiText.USCAttachmentFilters_Designer_00138
        Me.AddAllButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(264, 54)
        Me.AddButton.Name = UiText.USCAttachmentFilters_Designer_00139
        Me.AddButton.Size = New System.Drawing.Size(75, 23)
        Me.AddButton.TabIndex = 83
        Me.AddButton.Text = UiText.USCAttachmentFilters_Designer_00140
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'DownloadExtensionList
        '
        Me.DownloadExtensionList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DownloadExtensionColumn})
        Me.DownloadExtensionList.Location = New System.Drawing.Point(356, 34)
        Me.DownloadExtensionList.Name = UiText.USCAttachmentFilters_Designer_00141
        Me.DownloadExtensionList.Size = New System.Drawing.Size(236, 238)
        Me.DownloadExtensionList.TabIndex = 82
        Me.DownloadExtensionList.UseCompatibleStateImageBehavior = False
        Me.DownloadExtensionList.View = System.Windows.Forms.View.Details
        '
        'DownloadExtensionColumn
        '
        Me.DownloadExtensionColumn.Text = UiText.USCAttachmentFilters_Designer_00142
        Me.DownloadExtensionColumn.Width = 190
        '
        'ExtensionList
        '
        Me.ExtensionList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ExtensionColumn})
        Me.ExtensionList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17, ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem23, ListViewItem25, ListViewItem26, ListViewItem27, ListViewItem28, ListViewItem29, ListViewItem30, ListViewItem31})
        Me.ExtensionList.Location = New System.Drawing.Point(7, 34)
        Me.ExtensionList.Name = UiText.USCAttachmentFilters_Designer_00143
        Me.ExtensionList.Size = New System.Drawing.Size(236, 320)
        Me.ExtensionList.TabIndex = 82
        Me.ExtensionList.UseCompatibleStateImageBehavior = False
        Me.ExtensionList.View = System.Windows.Forms.View.Details
        '
        'ExtensionColumn
        '
        Me.ExtensionColumn.Text = UiText.USCAttachmentFilters_Designer_00144
        Me.ExtensionColumn.Width = 200
        '
        'AddExtensionButton
        '
        Me.AddExtensionButton.Location = New System.Drawing.Point(477, 324)
        Me.AddExtensionButton.Name = UiText.USCAttachmentFilters_Designer_00145
        Me.AddExtensionButton.Size = New System.Drawing.Size(115, 26)
        Me.AddExtensionButton.TabIndex = 86
        Me.AddExtensionButton.Text = UiText.USCAttachmentFilters_Designer_00146
        Me.AddExtensionButton.UseVisualStyleBackColor = True
        '
        'ExtensionLabel
        '
        Me.ExtensionLabel.AutoSize = True
        Me.ExtensionLabel.ForeColor = System.Drawing.Color.Maroon
        Me.ExtensionLabel.Location = New System.Drawing.Point(353, 283)
        Me.ExtensionLabel.Name = UiText.USCAttachmentFilters_Designer_00147
        Me.ExtensionLabel.Size = New System.Drawing.Size(120, 13)
        Me.ExtensionLabel.TabIndex = 85
        Me.ExtensionLabel.Text = UiText.USCAttachmentFilters_Designer_00148
        '
        'ExtensionTextBox
        '
        Me.ExtensionTextBox.Location = New System.Drawing.Point(356, 299)
        Me.ExtensionTextBox.Name = UiText.USCAttachmentFilters_Designer_00149
        Me.ExtensionTextBox.Size = New System.Drawing.Size(236, 20)
        Me.ExtensionTextBox.TabIndex = 84
        '
        'ExtensionFilterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 441)
        Me.Controls.Add(Me.MainLayout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = UiText.USCAttachmentFilters_Designer_00150
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = UiText.USCAttachmentFilters_Designer_00151
        Me.MainLayout.ResumeLayout(False)
        Me.Tabs.ResumeLayout(False)
        Me.ExtensionTab.ResumeLayout(False)
        Me.ExtensionTab.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents ExtensionTab As System.Windows.Forms.TabPage
    Friend WithEvents ListLabel As System.Windows.Forms.Label
    Friend WithEvents ExtensionListLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents CancelFilterButton As System.Windows.Forms.Button
    Friend WithEvents ApplyFilterButton As System.Windows.Forms.Button
    Friend WithEvents RemoveAllButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddAllButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents DownloadExtensionList As System.Windows.Forms.ListView
    Friend WithEvents DownloadExtensionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ExtensionList As System.Windows.Forms.ListView
    Friend WithEvents ExtensionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddExtensionButton As System.Windows.Forms.Button
    Friend WithEvents ExtensionLabel As System.Windows.Forms.Label
    Friend WithEvents ExtensionTextBox As System.Windows.Forms.TextBox
End Class
