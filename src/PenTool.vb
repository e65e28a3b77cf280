''' <summary>
''' Tool subclass that adds nothing to Tool beyond passing the editor on.
''' </summary>
Public Class PenTool
    Inherits Tool

    Public Sub New(base As LevelEditor)
        MyBase.New(base)
    End Sub


End Class
