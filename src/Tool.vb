''' <summary>
''' Base for editor tools, holding the editor and a brick id; its mouse handlers do nothing until a
''' subclass overrides them.
''' </summary>
Public Class Tool
    Public baseEditor As LevelEditor
    Public selectedBrick As Integer

    Public Sub New()

    End Sub
    Public Sub New(base As LevelEditor)
        baseEditor = base
    End Sub

    Public Overridable Sub OnMouseDown(e As MouseEventArgs)

    End Sub

    Public Overridable Sub OnMouseMove(e As MouseEventArgs)

    End Sub

    Public Overridable Sub OnMouseUp(e As MouseEventArgs)

    End Sub
End Class
