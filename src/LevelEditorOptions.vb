''' <summary>
''' Empty class whose only constructor does nothing.
''' </summary>
Friend Class LevelEditorOptions

    Public Sub New()

    End Sub
End Class
