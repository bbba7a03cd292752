''' <summary>
''' Filters the main window's list by the end of the sender's address or by the sender.
''' </summary>
Public Class ListFilterForm
    Public Function GetEndingFilterTextBox() As TextBox
        Return EndingTextBox
    End Function

    ''' <summary>
    ''' ApplyAddressEndingFilter empties this box after reading it, so exclude entries apply to one
    ''' run only.
    ''' </summary>
    Public Function GetEndingExcludeTextBox() As TextBox
        Return EndingExcludeTextBox
    End Function

    ''' <summary>
    ''' When checked, ApplyAddressEndingFilter keeps rows whose column 2 ends with an include entry;
    ''' unchecked, it keeps rows ending with no exclude entry.
    ''' </summary>
    Public Function GetIncludeModeCheckBox() As CheckBox
        Return IncludeModeCheckBox
    End Function

    Public Function GetSenderFilterTextBox() As TextBox
        Return SenderTextBox
    End Function

    Public Function GetSenderExcludeTextBox() As TextBox
        Return SenderExcludeTextBox
    End Function

    ''' <summary>
    ''' Each filter rebuilds the list from its current rows, so repeated runs can only narrow it.
    ''' </summary>
    Private Sub EndingFilterButton_Click(sender As Object, e As EventArgs) Handles EndingFilterButton.Click
        MainWindow.ui().ApplyAddressEndingFilter()
    End Sub

    Private Sub SenderFilterButton_Click(sender As Object, e As EventArgs) Handles SenderFilterButton.Click
        MainWindow.ui().ApplySenderFilter()
    End Sub
End Class
