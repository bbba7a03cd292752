Partial Class MailDownloadForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents attachCheck As System.Windows.Forms.CheckBox
    Friend WithEvents emailCheck As System.Windows.Forms.CheckBox
    Friend WithEvents extensionListView As System.Windows.Forms.ListView
    Friend WithEvents extensionHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents removeAllButton As System.Windows.Forms.Button
    Friend WithEvents removeButton As System.Windows.Forms.Button
    Friend WithEvents addAllButton As System.Windows.Forms.Button
    Friend WithEvents addButton As System.Windows.Forms.Button
    Friend WithEvents downloadExtensionView As System.Windows.Forms.ListView
    Friend WithEvents downloadExtensionHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents extensionBox As System.Windows.Forms.TextBox
    Friend WithEvents addExtensionButton As System.Windows.Forms.Button
    Friend WithEvents applyFilterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents toolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents activateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents aboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents startListingMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents filterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents startDownloadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents deleteSavedIdsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents queryListView As System.Windows.Forms.ListView
    Friend WithEvents queryHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableLayout3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tableLayout4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents menuSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents logButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents queryHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cancelSelectButton As System.Windows.Forms.Button
End Class
