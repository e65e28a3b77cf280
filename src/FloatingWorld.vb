''' <summary>
''' Subclass of World that adds no members, so it behaves exactly as World.
''' </summary>
Public Class FloatingWorld
    Inherits World

End Class
