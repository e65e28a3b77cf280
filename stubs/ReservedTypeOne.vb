' Stand-in for the game's client library: the signed-in client.
Public Class ReservedTypeOne
End Class
