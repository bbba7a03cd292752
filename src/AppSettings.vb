''' <summary>
''' The program's licence state and links. The program starts unregistered, and nothing in it
''' registers a copy.
''' </summary>
Public Module AppSettings
    Public IsRegistered As Boolean = False
    Public HomepageUrl As String = "https://www.example.com/"
    Public SupportUrl As String = "https://www.example.com/support"
End Module
