' Holds one parsed server message: a type string that ReadSrvFirstResponse dispatches on, and an
' ArrayList of data items read by position.
Imports System.Collections

Public Class ClientMessage

  Private attType As String
  Private attData As ArrayList

  Public Sub New()
  End Sub

  Public Property MessageType() As String
    Get
      Return attType
    End Get
    Set(ByVal Value As String)
      attType = Value
    End Set
  End Property

  Public Property MessageData() As ArrayList
    Get
      Return attData
    End Get
    Set(ByVal Value As ArrayList)
      attData = Value
    End Set
  End Property
End Class
