''' <summary>
''' Panel that keeps its current scroll position when a child control gains focus, instead of
''' scrolling to it.
''' </summary>
Public Class FixedPanel
    Inherits Panel

    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point

        Return Me.AutoScrollPosition

    End Function
End Class
