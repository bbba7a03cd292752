' A small stand-in for the ImapX library. It has only the members this program calls, and it
' hands all of the IMAP work to MailKit. Every value it returns comes from the server.

Imports System.Collections
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports ImapX.Enums
Imports MailKit
Imports MailKit.Security
Imports MimeKit

Namespace ImapX.Enums

    ''' <summary>What to fetch for a message. ClientDefault means the client's Behavior.MessageFetchMode.</summary>
    <Flags>
    Public Enum MessageFetchMode
        None = 0
        Headers = 1
        BodyStructure = 2
        Attachments = 4
        ClientDefault = 8
    End Enum

End Namespace

Namespace ImapX

    ''' <summary>Settings that apply to every folder and message of one client.</summary>
    Public Class ClientBehavior
        Public Property MessageFetchMode As MessageFetchMode = MessageFetchMode.Headers
        ''' <summary>True opens folders read-only (EXAMINE), False read-write (SELECT).</summary>
        Public Property ExamineFolders As Boolean = True
    End Class

    ''' <summary>One connection to an IMAP server.</summary>
    Public Class ImapClient
        Private ReadOnly _host As String
        Private ReadOnly _port As Integer
        Private ReadOnly _ssl As Boolean
        Private _folders As FolderCollection

        ''' <summary>The MailKit client. Every call to the server locks on it.</summary>
        Friend ReadOnly Client As New MailKit.Net.Imap.ImapClient()

        Public ReadOnly Property Behavior As New ClientBehavior()

        Public Sub New(host As String, port As Integer, ssl As Boolean, validateServerCertificate As Boolean)
            _host = host
            _port = port
            _ssl = ssl
            If Not validateServerCertificate Then
                Client.ServerCertificateValidationCallback = Function(sender, certificate, chain, errors) True
            End If
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return Client.IsConnected
            End Get
        End Property

        Public ReadOnly Property IsAuthenticated As Boolean
            Get
                Return Client.IsAuthenticated
            End Get
        End Property

        ''' <summary>Returns True when connected, False when the connection failed.</summary>
        Public Function Connect() As Boolean
            SyncLock Client
                If Client.IsConnected Then Return True
                Try
                    Client.Connect(_host, _port, If(_ssl, SecureSocketOptions.SslOnConnect, SecureSocketOptions.None))
                Catch ex As Exception
                    Return False
                End Try
                Return Client.IsConnected
            End SyncLock
        End Function

        ''' <summary>Returns False when the server rejects the user name or password.</summary>
        Public Function Login(user As String, password As String) As Boolean
            SyncLock Client
                Try
                    Client.Authenticate(user, password)
                Catch ex As AuthenticationException
                    Return False
                End Try
                _folders = Nothing
                Return Client.IsAuthenticated
            End SyncLock
        End Function

        ''' <summary>Sends LOGOUT and closes the connection (MailKit does both in Disconnect(True)).</summary>
        Public Sub Logout()
            Disconnect()
        End Sub

        Public Sub Disconnect()
            SyncLock Client
                _folders = Nothing
                If Client.IsConnected Then Client.Disconnect(True)
            End SyncLock
        End Sub

        ''' <summary>The top-level folders of the personal namespace.</summary>
        Public ReadOnly Property Folders As FolderCollection
            Get
                SyncLock Client
                    If _folders Is Nothing Then
                        Dim root As IMailFolder = Client.GetFolder(Client.PersonalNamespaces(0))
                        _folders = New FolderCollection(Me, root.GetSubfolders(False))
                    End If
                    Return _folders
                End SyncLock
            End Get
        End Property

        ''' <summary>Opens the folder read-only or read-write as Behavior.ExamineFolders says,
        ''' unless it is already open that way. The caller holds the lock.</summary>
        Friend Sub OpenFolder(folder As IMailFolder)
            Dim access As FolderAccess = If(Behavior.ExamineFolders, FolderAccess.ReadOnly, FolderAccess.ReadWrite)
            If folder.IsOpen AndAlso folder.Access = access Then Return
            folder.Open(access)
        End Sub

        ''' <summary>Replaces ClientDefault with Behavior.MessageFetchMode.</summary>
        Friend Function ResolveMode(mode As MessageFetchMode) As MessageFetchMode
            If (mode And MessageFetchMode.ClientDefault) = 0 Then Return mode
            Return (mode And Not MessageFetchMode.ClientDefault) Or Behavior.MessageFetchMode
        End Function
    End Class

    ''' <summary>A list of folders at one level, with a default indexer by folder name.</summary>
    Public Class FolderCollection
        Implements IEnumerable(Of Folder)

        Private ReadOnly _items As New List(Of Folder)

        Friend Sub New(client As ImapClient, folders As IEnumerable(Of IMailFolder))
            For Each mailFolder As IMailFolder In folders
                _items.Add(New Folder(client, mailFolder))
            Next
        End Sub

        ''' <summary>The folder with this name. Throws KeyNotFoundException for an unknown name.</summary>
        Default Public ReadOnly Property Item(name As String) As Folder
            Get
                For Each f As Folder In _items
                    If f.Name = name Then Return f
                Next
                Throw New KeyNotFoundException("No folder named '" & name & "'.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Folder) Implements IEnumerable(Of Folder).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>One folder on the server.</summary>
    Public Class Folder
        Private ReadOnly _client As ImapClient
        Private _subFolders As FolderCollection

        Friend ReadOnly MailFolder As IMailFolder

        Friend Sub New(client As ImapClient, mailFolder As IMailFolder)
            _client = client
            Me.MailFolder = mailFolder
        End Sub

        ''' <summary>The folder's own name at its level, e.g. "Projects" for Work/Projects.</summary>
        Public ReadOnly Property Name As String
            Get
                Return MailFolder.Name
            End Get
        End Property

        Public ReadOnly Property SubFolders As FolderCollection
            Get
                SyncLock _client.Client
                    If _subFolders Is Nothing Then
                        _subFolders = New FolderCollection(_client, MailFolder.GetSubfolders(False))
                    End If
                    Return _subFolders
                End SyncLock
            End Get
        End Property

        ''' <summary>Runs a raw IMAP search (e.g. "ALL") and returns one Message per UID found,
        ''' at most count of them (-1 for all).</summary>
        Public Function Search(query As String, mode As MessageFetchMode, count As Integer) As Message()
            SyncLock _client.Client
                _client.OpenFolder(MailFolder)
                Dim uids As IEnumerable(Of UniqueId) = DirectCast(MailFolder, MailKit.Net.Imap.ImapFolder).Search(query).UniqueIds
                If count >= 0 Then uids = uids.Take(count)
                Dim messages As Message() = uids.Select(Function(uid) New Message(_client, Me, uid)).ToArray()

                Dim items As MessageSummaryItems = Message.SummaryItems(_client.ResolveMode(mode))
                If items <> MessageSummaryItems.None AndAlso messages.Length > 0 Then
                    Dim byUid As Dictionary(Of UniqueId, Message) = messages.ToDictionary(Function(m) m.MailUid)
                    For Each summary As IMessageSummary In MailFolder.Fetch(byUid.Keys.ToList(), items Or MessageSummaryItems.UniqueId)
                        If byUid.ContainsKey(summary.UniqueId) Then byUid(summary.UniqueId).Apply(summary)
                    Next
                End If
                Return messages
            End SyncLock
        End Function
    End Class

    ''' <summary>An e-mail address.</summary>
    Public Class MailAddress
        Public ReadOnly Property Address As String

        Friend Sub New(address As String)
            Me.Address = address
        End Sub
    End Class

    ''' <summary>One message in a folder. Its fields are filled by Download (or by Search with a fetch mode).</summary>
    Public Class Message
        Private ReadOnly _client As ImapClient
        Friend ReadOnly OwnerFolder As Folder
        Friend ReadOnly MailUid As UniqueId
        Private _headersLoaded As Boolean

        Public Property Subject As String
        Public Property From As MailAddress
        Public Property [To] As New List(Of MailAddress)
        Public Property [Date] As DateTime?
        Public Property Attachments As Attachment() = New Attachment() {}

        Friend Sub New(client As ImapClient, folder As Folder, uid As UniqueId)
            _client = client
            OwnerFolder = folder
            MailUid = uid
        End Sub

        Public ReadOnly Property UId As Long
            Get
                Return CLng(MailUid.Id)
            End Get
        End Property

        ''' <summary>Fetches what mode asks for. The headers are fetched again only when
        ''' reloadHeaders is True or they were not fetched yet.</summary>
        Public Sub Download(mode As MessageFetchMode, reloadHeaders As Boolean)
            mode = _client.ResolveMode(mode)
            If _headersLoaded AndAlso Not reloadHeaders Then mode = mode And Not MessageFetchMode.Headers
            Dim items As MessageSummaryItems = SummaryItems(mode)
            If items = MessageSummaryItems.None Then Return
            SyncLock _client.Client
                _client.OpenFolder(OwnerFolder.MailFolder)
                For Each summary As IMessageSummary In OwnerFolder.MailFolder.Fetch(New UniqueId() {MailUid}, items Or MessageSummaryItems.UniqueId)
                    Apply(summary)
                Next
            End SyncLock
        End Sub

        ''' <summary>The MailKit summary items for a fetch mode (ClientDefault already resolved).</summary>
        Friend Shared Function SummaryItems(mode As MessageFetchMode) As MessageSummaryItems
            Dim items As MessageSummaryItems = MessageSummaryItems.None
            If (mode And MessageFetchMode.Headers) <> 0 Then items = items Or MessageSummaryItems.Envelope Or MessageSummaryItems.InternalDate
            If (mode And (MessageFetchMode.BodyStructure Or MessageFetchMode.Attachments)) <> 0 Then items = items Or MessageSummaryItems.BodyStructure
            Return items
        End Function

        ''' <summary>Copies the fetched fields of a summary into this message.</summary>
        Friend Sub Apply(summary As IMessageSummary)
            If summary.Envelope IsNot Nothing Then
                Dim envelope As Envelope = summary.Envelope
                Subject = envelope.Subject
                Dim sender As MailboxAddress = envelope.From.Mailboxes.FirstOrDefault()
                From = If(sender Is Nothing, Nothing, New MailAddress(sender.Address))
                [To] = envelope.To.Mailboxes.Select(Function(m) New MailAddress(m.Address)).ToList()
                ' The clock time written in the Date header, without converting it to local time.
                If envelope.Date.HasValue Then [Date] = envelope.Date.Value.DateTime Else [Date] = Nothing
                _headersLoaded = True
            End If
            If summary.Body IsNot Nothing Then
                Attachments = summary.Attachments.Select(Function(part) New Attachment(_client, Me, part)).ToArray()
            End If
        End Sub
    End Class

    ''' <summary>One attachment (a body part with a file name or an attachment disposition).</summary>
    Public Class Attachment
        Private ReadOnly _client As ImapClient
        Private ReadOnly _message As Message
        Private ReadOnly _part As BodyPart
        Private _entity As MimeEntity

        Friend Sub New(client As ImapClient, message As Message, part As BodyPartBasic)
            _client = client
            _message = message
            _part = part
            FileName = part.FileName
        End Sub

        Public ReadOnly Property FileName As String

        ''' <summary>Fetches the part's content from the server.</summary>
        Public Sub Download()
            SyncLock _client.Client
                _client.OpenFolder(_message.OwnerFolder.MailFolder)
                _entity = _message.OwnerFolder.MailFolder.GetBodyPart(_message.MailUid, _part)
            End SyncLock
        End Sub

        ''' <summary>Writes the decoded content to Path.Combine(folder, fileName), downloading it first if needed.</summary>
        Public Sub Save(folder As String, fileName As String)
            If _entity Is Nothing Then Download()
            Using stream As FileStream = File.Create(Path.Combine(folder, fileName))
                If TypeOf _entity Is MimePart Then
                    DirectCast(_entity, MimePart).Content.DecodeTo(stream)
                Else
                    ' An attached message (message/rfc822) has no Content; write the message itself.
                    DirectCast(_entity, MessagePart).Message.WriteTo(stream)
                End If
            End Using
        End Sub
    End Class

End Namespace
