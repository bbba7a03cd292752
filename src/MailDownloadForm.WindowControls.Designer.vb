Partial Class MailDownloadForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _attachmentLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _attachCounterPanel As System.Windows.Forms.Panel
    Friend WithEvents _tableLayout5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _attachCounterList As System.Windows.Forms.ListView
    Friend WithEvents _attachHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents _attachmentCountLabel As System.Windows.Forms.Label
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _downloadButton As System.Windows.Forms.Button
    Friend WithEvents _selectAllMailsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _dateFromPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _dateToCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _dateFromCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _dateToPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _splitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _tableLayout6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayout7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _saveLoginCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _tableLayout8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayout1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents _pathBox As System.Windows.Forms.TextBox
    Friend WithEvents _browseButton As System.Windows.Forms.Button
    Friend WithEvents _emailWiseCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents _fileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _loginBox As System.Windows.Forms.ComboBox
    Friend WithEvents _allAttachmentButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _selectPanel As System.Windows.Forms.Panel
    Friend WithEvents _doneButton As System.Windows.Forms.Button
    Friend WithEvents _unselectAttachCheck As System.Windows.Forms.CheckBox
End Class
