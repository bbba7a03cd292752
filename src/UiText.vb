''' <summary>
''' The program's string table. ImapHost comes from the IMAP_HOST environment setting, so that tests
''' and tries can point the program at another server.
''' </summary>
Public Module UiText
    ''' <summary>
    ''' Read on every call, so a changed IMAP_HOST takes effect on the next call. The two-argument
    ''' If falls back to the fixed host only when the variable is not set (Nothing). LoadFolders
    ''' passes the result to ImapX.ImapClient with port 993 and SSL turned on, so any other server
    ''' must accept TLS on that port.
    ''' </summary>
    Public Function ImapHost() As String
        Return If(Environment.GetEnvironmentVariable("IMAP_HOST"), "imap.gmail.com")
    End Function
    Public Function RootFolderName() As String
        Return "[Gmail]"
    End Function
    ''' <summary>
    ''' InitializeView stores this as _searchQuery. ALL is the IMAP search key that matches every
    ''' message in the selected folder.
    ''' </summary>
    Public Function DefaultSearchQuery() As String
        Return "ALL"
    End Function
    ''' <summary>
    ''' Starts with the directory separator because LoadFolders joins it to AppDataDirectory by
    ''' plain concatenation, so that directory must not end in a separator. A directory of C:\Data
    ''' on Windows gives C:\Data\accounts.dat.
    ''' </summary>
    Public Function AccountsFile() As String
        Return IO.Path.DirectorySeparatorChar & "accounts.dat"
    End Function
    ''' <summary>
    ''' LoadFolders appends this after each saved account, so every record in the accounts file ends
    ''' with CR LF, the last one included. The reader splits with RemoveEmptyEntries, which drops
    ''' the empty piece after the final line break.
    ''' </summary>
    Public Function AccountSeparator() As String
        Return vbCrLf
    End Function
    ''' <summary>
    ''' Separates the user name from the password within one record. LoadFolders compares field 0 of
    ''' each record with the combo's text so that a user is not written twice. A user name
    ''' containing a tab would be split at that tab, and field 0 would hold only its first part.
    ''' </summary>
    Public Function CredentialSeparatorText() As String
        Return vbTab
    End Function
    ''' <summary>
    ''' Has the same value as Slash. Both follow the running platform: a backslash on Windows, and a
    ''' forward slash on Mono under Linux or macOS.
    ''' </summary>
    Public Function PathSeparator() As String
        Return IO.Path.DirectorySeparatorChar.ToString()
    End Function
    ''' <summary>
    ''' MessageKey joins the folder name, this separator and the UId, so folder INBOX with UId 42
    ''' gives INBOX\42 on Windows. AddMessageRow uses that key as the row's Name, and the same key
    ''' indexes _messageCache.
    ''' </summary>
    Public Function Slash() As String
        Return IO.Path.DirectorySeparatorChar.ToString()
    End Function
    Public Function InvalidPathText() As String
        Return "/"
    End Function
    Public Function PathReplacementText() As String
        Return "-"
    End Function
    Public Function DateSeparator() As String
        Return "_"
    End Function
    Public Function DuplicateFolderSuffix() As String
        Return "_"
    End Function
    Public Function DuplicateFileSuffix() As String
        Return "_"
    End Function
    Public Function Blank() As String
        Return ""
    End Function
    Public Function EmptyText() As String
        Return ""
    End Function
    ''' <summary>
    ''' InitializeView stores this as _keywordSeparator. It is kept apart from FilterSeparator1, so
    ''' changing one comma leaves the other as it is.
    ''' </summary>
    Public Function Comma() As String
        Return ","
    End Function
    ''' <summary>
    ''' The five filter separators are separate one-character strings: comma, semicolon, space, CR
    ''' and LF. Splitting on all of them turns a CR LF line break into an empty piece between the
    ''' two characters. For example, a, CR LF, b becomes a, an empty entry and b, unless empty
    ''' entries are removed.
    ''' </summary>
    Public Function FilterSeparator1() As String
        Return ","
    End Function
    Public Function FilterSeparator2() As String
        Return ";"
    End Function
    Public Function FilterSeparator3() As String
        Return " "
    End Function
    Public Function FilterSeparator4() As String
        Return vbCr
    End Function
    Public Function FilterSeparator5() As String
        Return vbLf
    End Function
    Public Function EmailRegex() As String
        Return "[A-Z0-9._%+-]+@[A-Z0-9.-]+\.[A-Z]{2,}"
    End Function
    Public Function ConnectivityCheckUrl() As String
        Return "https://www.example.com/"
    End Function
    Public Function StatusSaved() As String
        Return "Saved"
    End Function
    Public Function StatusFailed() As String
        Return "Failed"
    End Function
    ''' <summary>
    ''' In the file dialog Filter format, descriptions and patterns alternate, separated by |. This
    ''' gives two choices: FilterIndex 1 is text files and FilterIndex 2 is CSV files.
    ''' </summary>
    Public Function ExportFileFilter() As String
        Return "Text file (*.txt)|*.txt|CSV file (*.csv)|*.csv"
    End Function
    Public Function TextFileExtension() As String
        Return ".txt"
    End Function
    ''' <summary>
    ''' {0} and {1} are String.Format placeholders. Filled with ExportHeaderColumnA and
    ''' ExportHeaderColumnB, the line reads From, To and Subject separated by tabs, the
    ''' tab-separated counterpart of CsvHeader.
    ''' </summary>
    Public Function ExportHeaderFormat() As String
        Return "{0}" & vbTab & "{1}" & vbTab & "Subject"
    End Function
    Public Function ExportHeaderColumnA() As String
        Return "From"
    End Function
    Public Function ExportHeaderColumnB() As String
        Return "To"
    End Function
    Public Function TextColumnSeparator() As String
        Return vbTab
    End Function
    Public Function CsvHeader() As String
        Return "From,To,Subject"
    End Function
    Public Function CsvSeparator() As String
        Return ","
    End Function
    Public Function ExportCompleted() As String
        Return "Export completed."
    End Function
    ''' <summary>
    ''' The progress fragments carry their own leading or trailing spaces, so callers can join them
    ''' to numbers by concatenation alone. For example, a count of 3 followed by this text reads "3
    ''' found".
    ''' </summary>
    Public Function AttachmentsFound() As String
        Return " found"
    End Function
    Public Function WorkingPrefix() As String
        Return "Working: "
    End Function
    Public Function DonePrefix() As String
        Return "Done "
    End Function
    Public Function PercentComplete() As String
        Return "% - "
    End Function
    Public Function ProcessingText() As String
        Return " message "
    End Function
    Public Function OfText() As String
        Return " of "
    End Function
    Public Function ScanningMessages() As String
        Return "Saving attachments: "
    End Function
    Public Function MessageInFolder() As String
        Return ": message"
    End Function
    Public Function ConnectedToServer() As String
        Return "Connected to the server."
    End Function
    ''' <summary>
    ''' LoadFolders runs on its own thread and shows this in status item 0 through
    ''' SetStatusItemText, which Invokes onto the StatusStrip's thread.
    ''' </summary>
    Public Function LoginSucceeded() As String
        Return "Logged in."
    End Function
    ''' <summary>
    ''' LoadFolders shows this when Login returns False and also for any exception while connecting,
    ''' logging in or listing folders. The same text therefore covers network failures as well as a
    ''' wrong password.
    ''' </summary>
    Public Function UnableToConnect() As String
        Return "Unable to connect. Check the user name and password."
    End Function
    Public Function NoFolderSelected() As String
        Return "No folder selected."
    End Function
    Public Function UnexpectedError() As String
        Return "An unexpected error occurred: "
    End Function
    Public Function DoneMessage() As String
        Return "Done."
    End Function
    Public Function FinishedTitle() As String
        Return "Finished"
    End Function
    Public Function Downloading() As String
        Return "Downloading..."
    End Function
    Public Function ProcessingMessage() As String
        Return "Processing message..."
    End Function
    Public Function FetchingHeaders() As String
        Return "Fetching headers..."
    End Function
    Public Function SetupOptions() As String
        Return "Choose at least one download option."
    End Function
    Public Function ConfirmClose() As String
        Return "Do you want to close the program?"
    End Function
    Public Function ConfirmStop() As String
        Return "A scan is running. Stop it and close?"
    End Function
    Public Function WrongDates() As String
        Return "The start date is after the end date."
    End Function
    Public Function TrialNotice() As String
        Return "Exporting senders needs a registered copy."
    End Function
    Public Function TrialLimitNotice() As String
        Return "The unregistered copy saves at most 20 attachments."
    End Function
    Public Function NoFoldersSelected() As String
        Return "No mail selected."
    End Function
    Public Function ConnectingTitle() As String
        Return "Connecting..."
    End Function
    Public Function NoOptionSelected() As String
        Return "No option selected."
    End Function
    Public Function ListEmptyMessage() As String
        Return "The list is empty."
    End Function
    Public Function ConfirmClearList() As String
        Return "Clear the list?"
    End Function
    Public Function DisconnectedStatus() As String
        Return "Disconnected"
    End Function
    ''' <summary>
    ''' From here the table holds layout text: font family names, control names and captions. Each
    ''' string has its own function even where values repeat, such as Tahoma, so changing one leaves
    ''' the others as they are.
    ''' </summary>
    Public Function Global_00097() As String
        Return "Tahoma"
    End Function
    Public Function aej() As String
        Return "MainPanel"
    End Function
    Public Function aek() As String
        Return "Tahoma"
    End Function
    Public Function aeo() As String
        Return "Tahoma"
    End Function
    Public Function aev() As String
        Return "HeaderPanel"
    End Function
    Public Function aey() As String
        Return "IconLabel.Image"
    End Function
    Public Function aez() As String
        Return "IconLabel"
    End Function
    Public Function ahj() As String
        Return "Tahoma"
    End Function
    Public Function aqx() As String
        Return "TitleLabel"
    End Function
    Public Function aqy() As String
        Return "Please wait..."
    End Function
    Public Function avp() As String
        Return "panelProcess"
    End Function
    Public Function avq() As String
        Return "MessagesLabel"
    End Function
    Public Function avr() As String
        Return "Working..."
    End Function
    Public Function avs() As String
        Return "ProgressBar2"
    End Function
    Public Function avt() As String
        Return "ProgressBar1"
    End Function
    Public Function avu() As String
        Return "StopButton"
    End Function
    Public Function avv() As String
        Return "Stop"
    End Function
    Public Function avw() As String
        Return "ProgressForm"
    End Function
    Public Function avx() As String
        Return "Progress"
    End Function
    Public Function avy() As String
        Return "Stop the current run?"
    End Function
    Public Function avz() As String
        Return "Stop"
    End Function
    ''' <summary>
    ''' The extension entries are written with their leading dot, in the same form as the example in
    ''' USCAttachmentFilters_Designer_00148.
    ''' </summary>
    Public Function USCAttachmentFilters_Designer_00100() As String
        Return ".pdf"
    End Function
    Public Function USCAttachmentFilters_Designer_00101() As String
        Return ".doc"
    End Function
    Public Function USCAttachmentFilters_Designer_00102() As String
        Return ".docx"
    End Function
    Public Function USCAttachmentFilters_Designer_00103() As String
        Return ".xls"
    End Function
    Public Function USCAttachmentFilters_Designer_00104() As String
        Return ".xlsx"
    End Function
    Public Function USCAttachmentFilters_Designer_00105() As String
        Return ".ppt"
    End Function
    Public Function USCAttachmentFilters_Designer_00106() As String
        Return ".pptx"
    End Function
    Public Function USCAttachmentFilters_Designer_00107() As String
        Return ".txt"
    End Function
    Public Function USCAttachmentFilters_Designer_00108() As String
        Return ".rtf"
    End Function
    Public Function USCAttachmentFilters_Designer_00109() As String
        Return ".jpg"
    End Function
    Public Function USCAttachmentFilters_Designer_00111() As String
        Return ".png"
    End Function
    Public Function USCAttachmentFilters_Designer_00112() As String
        Return ".gif"
    End Function
    Public Function USCAttachmentFilters_Designer_00113() As String
        Return ".bmp"
    End Function
    Public Function USCAttachmentFilters_Designer_00114() As String
        Return ".zip"
    End Function
    Public Function USCAttachmentFilters_Designer_00115() As String
        Return ".rar"
    End Function
    Public Function USCAttachmentFilters_Designer_00116() As String
        Return ".csv"
    End Function
    Public Function USCAttachmentFilters_Designer_00117() As String
        Return ".xml"
    End Function
    Public Function USCAttachmentFilters_Designer_00118() As String
        Return "MainLayout"
    End Function
    Public Function USCAttachmentFilters_Designer_00119() As String
        Return "Tabs"
    End Function
    Public Function USCAttachmentFilters_Designer_00120() As String
        Return "ExtensionTab"
    End Function
    Public Function USCAttachmentFilters_Designer_00121() As String
        Return "Attachment types"
    End Function
    Public Function USCAttachmentFilters_Designer_00122() As String
        Return "Tahoma"
    End Function
    Public Function USCAttachmentFilters_Designer_00123() As String
        Return "ListLabel"
    End Function
    Public Function USCAttachmentFilters_Designer_00124() As String
        Return "Types"
    End Function
    Public Function USCAttachmentFilters_Designer_00125() As String
        Return "ExtensionListLabel"
    End Function
    Public Function USCAttachmentFilters_Designer_00126() As String
        Return "Types to download"
    End Function
    Public Function USCAttachmentFilters_Designer_00127() As String
        Return "ButtonPanel"
    End Function
    Public Function USCAttachmentFilters_Designer_00128() As String
        Return "CancelFilterButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00129() As String
        Return "Cancel"
    End Function
    Public Function USCAttachmentFilters_Designer_00130() As String
        Return "Tahoma"
    End Function
    Public Function USCAttachmentFilters_Designer_00131() As String
        Return "ApplyFilterButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00132() As String
        Return "Apply"
    End Function
    Public Function USCAttachmentFilters_Designer_00133() As String
        Return "RemoveAllButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00134() As String
        Return "<< All"
    End Function
    Public Function USCAttachmentFilters_Designer_00135() As String
        Return "RemoveButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00136() As String
        Return "<"
    End Function
    Public Function USCAttachmentFilters_Designer_00137() As String
        Return "AddAllButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00138() As String
        Return "All >>"
    End Function
    Public Function USCAttachmentFilters_Designer_00139() As String
        Return "AddButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00140() As String
        Return ">"
    End Function
    Public Function USCAttachmentFilters_Designer_00141() As String
        Return "DownloadExtensionList"
    End Function
    Public Function USCAttachmentFilters_Designer_00142() As String
        Return "Type"
    End Function
    Public Function USCAttachmentFilters_Designer_00143() As String
        Return "ExtensionList"
    End Function
    Public Function USCAttachmentFilters_Designer_00144() As String
        Return "Type"
    End Function
    Public Function USCAttachmentFilters_Designer_00145() As String
        Return "AddExtensionButton"
    End Function
    Public Function USCAttachmentFilters_Designer_00146() As String
        Return "Add"
    End Function
    Public Function USCAttachmentFilters_Designer_00147() As String
        Return "ExtensionLabel"
    End Function
    Public Function USCAttachmentFilters_Designer_00148() As String
        Return "Other types (.abc, .xyz):"
    End Function
    Public Function USCAttachmentFilters_Designer_00149() As String
        Return "ExtensionTextBox"
    End Function
    Public Function USCAttachmentFilters_Designer_00150() As String
        Return "ExtensionFilterForm"
    End Function
    Public Function USCAttachmentFilters_Designer_00151() As String
        Return "Attachment types"
    End Function
    ''' <summary>
    ''' Together with USCAttachmentFilters_Designer_00152, these are the comma and the space that
    ''' stand between the entries in the example text of USCAttachmentFilters_Designer_00148.
    ''' </summary>
    Public Function USCAttachmentFilters_Designer_00152() As String
        Return ","
    End Function
    Public Function USCAttachmentFilters_Designer_00153() As String
        Return " "
    End Function
End Module
