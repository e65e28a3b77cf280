''' <summary>
''' A label whose text alignment is given when it is made.
''' </summary>
Public Class AlignedLabel
    Inherits Label

    Public Sub New(ByVal alignment As ContentAlignment)
        TextAlign = alignment
    End Sub
End Class
