''' <summary>
''' Parses a reply of the registration server, "Type,d0$d1$...$DUMMY", into a ClientMessage.
''' </summary>
Public Class TCPLinkParser
    Public Function GetMessage(ByVal message() As Byte) As ClientMessage
        Dim text As String = System.Text.Encoding.ASCII.GetString(message)
        Dim msg As New ClientMessage()
        Dim comma As Integer = text.IndexOf(",")
        If comma < 0 Then
            msg.MessageType = text
            msg.MessageData = New ArrayList()
            Return msg
        End If
        msg.MessageType = text.Substring(0, comma)
        ' The closing DUMMY only marks the end of the data.
        Dim items As New ArrayList(text.Substring(comma + 1).Split("$"c))
        If items.Count > 0 AndAlso CStr(items(items.Count - 1)) = "DUMMY" Then
            items.RemoveAt(items.Count - 1)
        End If
        msg.MessageData = items
        Return msg
    End Function
End Class
