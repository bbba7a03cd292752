''' <summary>
''' Drives MailDownloadForm through the Ui helpers to check logging in, the folder tree it builds,
''' saved logins, checking all folders and disconnecting. Each test runs its steps inside Ui.Run on
''' a window from Ui.OpenMainWindow, and reads the messages the program showed from Ui.Boxes.
''' AllNodes flattens the tree at every depth, and Paths turns it into sorted "path=name" strings.
''' This lets a test compare the tree with a fixed list whatever order the nodes are in.
''' </summary>
Public Class ConnectTests
    Private Shared Function AllNodes(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Yields each node followed by all of its descendants, recursing through Nodes; an empty
        ' collection yields nothing.
        Return nodes.Cast(Of TreeNode).SelectMany(Function(node) {node}.Concat(AllNodes(node.Nodes)))
    End Function

    Private Shared Function Paths(form As MailDownloadForm) As String()
        ' FullPath joins names with the TreeView's separator (a backslash by default), which is
        ' turned into "/" here. Appending Name also checks each node's key, e.g.
        ' "Work/Projects/2024=2024". Sorting makes sibling order irrelevant.
        Return AllNodes(form.TreeView1.Nodes).Select(Function(node) node.FullPath.Replace("\", "/") & "=" & node.Name).OrderBy(Function(p) p).ToArray()
    End Function

    <Fact>
    Public Sub ConnectFillsTheFolderTreeThreeLevelsDeepAndAgainWithoutDuplicates()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form)
                Dim expected As String() = {"INBOX=INBOX", "Work=Work", "Work/Projects=Projects", "Work/Projects/2024=2024", "[Gmail]=[Gmail]", "[Gmail]/Sent Mail=Sent Mail"}
                Assert.Equal(expected.OrderBy(Function(p) p), Paths(form))
                Assert.Equal(UiText.LoginSucceeded(), form.ToolStripStatusLabel1.Text)
                form.btnRefreshFolder.PerformClick()
                Ui.Pump(1000)
                ' The wait only needs at least as many entries, so the equality check that follows
                ' is what proves the refresh replaced the nodes rather than adding duplicates.
                Ui.WaitUntil(Function() Paths(form).Length >= expected.Length)
                Assert.Equal(expected.OrderBy(Function(p) p), Paths(form))
                Assert.Empty(Ui.Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPasswordShowsUnableToConnectAndNoTree()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form, "wrong")
                Assert.Equal({UiText.UnableToConnect()}, Ui.Boxes)
                Assert.Equal(0, form.TreeView1.Nodes.Count)
                ' The same window then logs in with the right password.
                Ui.Connect(form)
                ' Three top-level nodes: INBOX, Work and [Gmail].
                Assert.Equal(3, form.TreeView1.Nodes.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub SavedLoginsComeBackOnceEachInANewWindowAndChoosingOneFillsItsOwnPassword()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                form.chkSaveLogin.Checked = True
                ' tester is saved twice, then second once.
                Ui.Connect(form)
                form.blnClose.PerformClick()
                Ui.Connect(form)
                form.blnClose.PerformClick()
                form.txtLogin.Text = "second"
                form.txtPassword.Text = "other"
                form.btnGetFolders.PerformClick()
                Ui.WaitUntil(Function() form.TreeView1.Nodes.Count > 0)
                form.Dispose()

                form = Ui.OpenMainWindow()
                ' tester, who connected twice, is listed once, before second.
                Assert.Equal({"tester", "second"}, form.txtLogin.Items.Cast(Of String))
                Assert.Equal("second", form.txtLogin.Text)
                Assert.Equal("other", form.txtPassword.Text)
                ' Choosing an entry fills in the password saved for it: index 0 (tester) gives
                ' "secret" and index 1 gives "other".
                form.txtLogin.SelectedIndex = 0
                Assert.Equal("secret", form.txtPassword.Text)
                form.txtLogin.SelectedIndex = 1
                Assert.Equal("other", form.txtPassword.Text)
                Assert.Empty(Ui.Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub AllAndNoneCheckAndUncheckEveryFolder()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form)
                form.btnSelAllFolder.PerformClick()
                ' Assert.All over AllNodes reaches nested folders, not only the top level, and
                ' FullPath names the node that fails.
                Assert.All(AllNodes(form.TreeView1.Nodes), Sub(node) Assert.True(node.Checked, node.FullPath))
                form.btnUnSelAllFolder.PerformClick()
                Assert.All(AllNodes(form.TreeView1.Nodes), Sub(node) Assert.False(node.Checked, node.FullPath))
            End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectClearsTheTreeAndConnectingAgainWorks()
        Ui.Run(
            Sub()
                Dim form As MailDownloadForm = Ui.OpenMainWindow()
                Ui.Connect(form)
                form.blnClose.PerformClick()
                Assert.Equal(UiText.DisconnectedStatus(), form.ToolStripStatusLabel1.Text)
                ' Disconnecting empties the tree, so the next Connect starts from no nodes and
                ' must rebuild the three top-level ones.
                Assert.Equal(0, form.TreeView1.Nodes.Count)
                Ui.Connect(form)
                Assert.Equal(3, form.TreeView1.Nodes.Count)
                Assert.Equal(UiText.LoginSucceeded(), form.ToolStripStatusLabel1.Text)
            End Sub)
    End Sub
End Class
