' Stand-in for the game's client library: the connection to one level.
Public Class ReservedTypeTwo
End Class
