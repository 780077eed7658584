' Stand-in for the MessageQueue and MessageQueueException of System.Messaging (MSMQ, a Windows
' service). A queue is a folder of this machine, named after the queue name at the end of Path,
' under the temp folder's MessageQueues; each message is a file there, so programs started apart
' share the queue. The host named in Path is never contacted.
Imports System.IO
Imports System.Xml.Linq

Public Class MessageQueue
    Inherits System.ComponentModel.Component

    Public Property Path As String
    Public Property SynchronizingObject As System.ComponentModel.ISynchronizeInvoke

    ''' <summary>Declared for the forms' handlers; nothing here starts an asynchronous receive.</summary>
    Public Event ReceiveCompleted As ReceiveCompletedEventHandler

    Private Function Folder() As String
        Return Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "MessageQueues",
            Path.Substring(Path.LastIndexOf("\"c) + 1))).FullName
    End Function

    Private Function Waiting() As String()
        Dim files As String() = Directory.GetFiles(Folder(), "*.msg")
        Array.Sort(files, StringComparer.Ordinal)
        Return files
    End Function

    ''' <summary>Stores a Message, or any other object as the body of a new one.</summary>
    Public Sub Send(ByVal obj As Object)
        Dim msg As Message = TryCast(obj, Message)
        If msg Is Nothing Then msg = New Message With {.Body = obj}
        Dim queueFolder As String = Folder()
        Dim temp As String = IO.Path.Combine(queueFolder, Guid.NewGuid().ToString() & ".tmp")
        msg.ToXml().Save(temp)
        ' Files are named by the time they were sent, so name order is arrival order.
        Dim stamp As Long = DateTime.UtcNow.Ticks
        Do While File.Exists(IO.Path.Combine(queueFolder, stamp.ToString("D19") & ".msg"))
            stamp += 1
        Loop
        File.Move(temp, IO.Path.Combine(queueFolder, stamp.ToString("D19") & ".msg"))
    End Sub

    ''' <summary>
    ''' Takes the oldest message off the queue, waiting at most timeout until one comes; past that
    ''' it throws a MessageQueueException with the code IOTimeout.
    ''' </summary>
    Public Function Receive(ByVal timeout As TimeSpan) As Message
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Do
            Dim files As String() = Waiting()
            If files.Length > 0 Then
                Dim msg As Message = Message.FromXml(XElement.Load(files(0)))
                File.Delete(files(0))
                Return msg
            End If
            If waited.Elapsed >= timeout Then Throw New MessageQueueException(MessageQueueErrorCode.IOTimeout)
            Threading.Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>Every waiting message, oldest first; they stay in the queue.</summary>
    Public Function GetAllMessages() As Message()
        Return Array.ConvertAll(Waiting(), Function(f) Message.FromXml(XElement.Load(f)))
    End Function
End Class

Public Delegate Sub ReceiveCompletedEventHandler(ByVal sender As Object, ByVal e As ReceiveCompletedEventArgs)

Public Class ReceiveCompletedEventArgs
    Inherits EventArgs
End Class

Public Class MessageQueueException
    Inherits Exception

    Public Sub New(ByVal code As MessageQueueErrorCode)
        MyBase.New("The queue operation failed: " & code.ToString() & ".")
        MessageQueueErrorCode = code
    End Sub

    Public ReadOnly Property MessageQueueErrorCode As MessageQueueErrorCode
End Class

Public Enum MessageQueueErrorCode
    IOTimeout
End Enum
