' Stand-in for the game's client library: the connection to one level of the in-process GameServer
' stand-in. Messages from the server arrive on the thread that caused them.
Public Class ReservedTypeTwo
    Public Event DataReceived(sender As Object, m As Message)
    Public Event Disconnected(sender As Object, reason As String)

    Friend ReadOnly LevelId As String
    Friend CanEdit As Boolean

    Friend Sub New(levelId As String)
        Me.LevelId = levelId
    End Sub

    Public Sub Send(type As String, ParamArray values As Object())
        GameServer.Receive(Me, New Message(type, values))
    End Sub

    Public Sub Disconnect()
        GameServer.Leave(Me)
        RaiseEvent Disconnected(Me, "closed by the client")
    End Sub

    Friend Sub Deliver(m As Message)
        RaiseEvent DataReceived(Me, m)
    End Sub
End Class
