' Stand-in for the game's client library: the signed-in client. No sign-in service is rebuilt:
' it signs in any address it is given and joins levels of the in-process GameServer stand-in.
Public Class ReservedTypeOne
    Public Sub New(email As String, password As String)
    End Sub

    Public Function Join(levelId As String, roomType As String) As ReservedTypeTwo
        Return New ReservedTypeTwo(levelId)
    End Function
End Class
