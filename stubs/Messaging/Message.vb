' Stand-in for the Message, XmlMessageFormatter and MessagePriority of System.Messaging (MSMQ, a
' Windows service): a body kept as XML, with its label and priority.
Imports System.Xml.Linq
Imports System.Xml.Serialization

Public Class Message
    Private bodyObject As Object
    Private bodyXml As XElement

    Public Property Formatter As XmlMessageFormatter
    Public Property Priority As MessagePriority
    Public Property Label As String = ""

    ''' <summary>
    ''' A received body is read through the formatter's target types; with no formatter that can
    ''' read it, reading fails.
    ''' </summary>
    Public Property Body As Object
        Get
            If bodyXml Is Nothing Then Return bodyObject
            If Formatter IsNot Nothing Then
                For Each target As Type In Formatter.TargetTypes
                    Dim serializer As New XmlSerializer(target)
                    If serializer.CanDeserialize(bodyXml.CreateReader()) Then Return serializer.Deserialize(bodyXml.CreateReader())
                Next
            End If
            Throw New InvalidOperationException("The message body cannot be read: no formatter was set whose target types match it.")
        End Get
        Set(ByVal value As Object)
            bodyObject = value
            bodyXml = Nothing
        End Set
    End Property

    Friend Function ToXml() As XElement
        Dim xml As New XDocument()
        Using writer As Xml.XmlWriter = xml.CreateWriter()
            Dim serializer As New XmlSerializer(bodyObject.GetType())
            serializer.Serialize(writer, bodyObject)
        End Using
        Return <Message Label=<%= Label %> Priority=<%= Priority.ToString() %>><%= xml.Root %></Message>
    End Function

    Friend Shared Function FromXml(ByVal xml As XElement) As Message
        Return New Message With {.Label = xml.@Label,
            .Priority = CType([Enum].Parse(GetType(MessagePriority), xml.@Priority), MessagePriority),
            .bodyXml = xml.Elements().First()}
    End Function
End Class

Public Class XmlMessageFormatter
    Public Sub New(ByVal targetTypes As Type())
        Me.TargetTypes = targetTypes
    End Sub

    Public ReadOnly Property TargetTypes As Type()
End Class

Public Enum MessagePriority
    Lowest = 0
End Enum
