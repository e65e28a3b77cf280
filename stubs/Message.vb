' Stand-in for the game's client library: one message, its type and its values by index.
Public Class Message
    Private ReadOnly _values As Object()

    Public Sub New(type As String, ParamArray values As Object())
        Me.Type = type
        _values = values
    End Sub

    Public ReadOnly Property Type As String

    Default Public ReadOnly Property Item(index As Integer) As Object
        Get
            Return _values(index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _values.Length
        End Get
    End Property
End Class
