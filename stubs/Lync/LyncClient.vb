' Stand-in for the Skype for Business client's API (Microsoft.Lync.Model): not the real client,
' only the members that SCCM Quick Lookup calls. A client counts as running when the environment
' variable LYNC_CALLS_FILE names a file; each line appended to that file while the program runs is
' one incoming conversation: the local user, then the line's URIs separated by spaces.
Imports System.IO
Imports System.Threading
Imports Microsoft.Lync.Model.Conversation

Namespace Microsoft.Lync.Model

    Public Class ClientNotFoundException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class Contact
        Public Property Uri As String
    End Class

    Public Class LyncClient
        Private Shared _client As LyncClient
        Private ReadOnly _callsFile As String
        Public ReadOnly Property ConversationManager As New ConversationManager()

        Private Sub New(callsFile As String)
            _callsFile = callsFile
            Dim watcher As New Thread(AddressOf WatchCalls) With {.IsBackground = True}
            watcher.Start(If(File.Exists(callsFile), New FileInfo(callsFile).Length, 0L))
        End Sub

        Public Shared Function GetClient(sideBySide As Boolean) As LyncClient
            Dim callsFile As String = Environment.GetEnvironmentVariable("LYNC_CALLS_FILE")
            If String.IsNullOrEmpty(callsFile) Then Throw New ClientNotFoundException("The Skype for Business client is not running.")
            If _client Is Nothing Then _client = New LyncClient(callsFile)
            Return _client
        End Function

        ' Reads the lines appended after the client started and raises one conversation for each,
        ' on this thread, as the real client raises its events off the UI thread.
        Private Sub WatchCalls(start As Object)
            Dim position As Long = CLng(start)
            Dim pending As String = ""
            Do
                Thread.Sleep(200)
                If Not File.Exists(_callsFile) Then Continue Do
                Using stream As New FileStream(_callsFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    If stream.Length < position Then position = 0
                    stream.Position = position
                    pending &= New StreamReader(stream).ReadToEnd()
                    position = stream.Length
                End Using
                Dim lineEnd As Integer = pending.IndexOf(vbLf)
                While lineEnd >= 0
                    Dim participants As New List(Of Participant) From {New Participant("sip:" & Environment.UserName & "@localhost")}
                    For Each uri As String In pending.Substring(0, lineEnd).Split(New Char() {" "c, vbTab, vbCr}, StringSplitOptions.RemoveEmptyEntries)
                        participants.Add(New Participant(uri))
                    Next
                    ConversationManager.Raise(New Conversation.Conversation(participants))
                    pending = pending.Substring(lineEnd + 1)
                    lineEnd = pending.IndexOf(vbLf)
                End While
            Loop
        End Sub
    End Class
End Namespace

Namespace Microsoft.Lync.Model.Conversation

    Public Class Participant
        Public ReadOnly Property Contact As Contact

        Friend Sub New(uri As String)
            Contact = New Contact With {.Uri = uri}
        End Sub
    End Class

    Public Class Conversation
        Public ReadOnly Property Participants As IList(Of Participant)

        Friend Sub New(participants As IList(Of Participant))
            Me.Participants = participants
        End Sub
    End Class

    Public Class ConversationManagerEventArgs
        Inherits EventArgs
        Public ReadOnly Property Conversation As Conversation

        Friend Sub New(conversation As Conversation)
            Me.Conversation = conversation
        End Sub
    End Class

    Public Class ConversationManager
        Public Event ConversationAdded As EventHandler(Of ConversationManagerEventArgs)

        Friend Sub Raise(conversation As Conversation)
            RaiseEvent ConversationAdded(Me, New ConversationManagerEventArgs(conversation))
        End Sub
    End Class
End Namespace
