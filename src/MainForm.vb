''' <summary>
''' Holds a placed world block and the toolbar button used to pick one. Block records a position,
''' brick id and layer, plus the optional Num, Dest and Dir values. Its shared FromPacket sends a
''' received Message, chosen by its Type, to a per-type builder that reads fields by Synchronizer
''' keys. BrickToolButton passes its id to MainForm.SetSelectedBrick when clicked, and
''' EncodedStrings exposes two fixed strings.
''' </summary>
<Serializable()>
Public Class Block

    Public X As Integer
    Public Y As Integer
    Public Brick As Integer
    Public Layer As Integer

    Public Num As Integer 'portals, coindoors, sounds, npcs, gates, levers, teleports
    Public Dest As Integer 'portals, npcs, levers, teleports
    Public Dir As Integer 'facing for npcs, portals

    Public Sub New()
    End Sub

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal brick As Integer, ByVal layer As Integer)
        Me.Brick = brick
        Me.Layer = layer
        Me.X = x
        Me.Y = y
    End Sub

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal brick As Integer, ByVal layer As Integer, ByVal msg As String) 'for gates and decoration text blocks
        Me.Brick = brick
        Me.Layer = layer
        Me.X = x
        Me.Y = y
    End Sub

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal brick As Integer, ByVal layer As Integer, ByVal num As Integer)
        Me.Brick = brick
        Me.Layer = layer
        Me.X = x
        Me.Y = y
        Me.Num = num
    End Sub

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal brick As Integer, ByVal layer As Integer, ByVal facing As Integer, ByVal id As Integer, ByVal finish As Integer) 'npcs and levers
        Me.Brick = brick
        Me.Layer = layer
        Me.X = x
        Me.Y = y
        ' Facing goes to Dir, id to Num and finish to Dest; FromPortalPacket passes direction, ID
        ' and target in that order.
        Dir = facing
        Num = id
        Dest = finish
    End Sub

    ''' <summary>
    ''' Returns Nothing for any Type other than block, coindoor, sound or portal, so callers must
    ''' check the result.
    ''' </summary>
    Public Shared Function FromPacket(ByVal m As Message) As Block
        Dim result As Block = Nothing

        Select Case m.Type
            Case "block"
                result = FromBlockPacket(m)
            Case "coindoor"
                result = FromCoinDoorPacket(m)
            Case "sound"
                result = FromSoundPacket(m)
            Case "portal"
                result = FromPortalPacket(m)
        End Select

        Return result
    End Function

    Public Shared Function FromBlockPacket(ByVal m As Message) As Block
        Return New Block(CInt(m(Synchronizer.BlockX)), CInt(m(Synchronizer.BlockY)), CInt(m(Synchronizer.BlockBrick)), CInt(m(Synchronizer.BlockLayer)))
    End Function

    Public Shared Function FromCoinDoorPacket(ByVal m As Message) As Block
        ' Coin door packets carry no layer, so the layer is fixed at 0 and the coin count is
        ' stored in Num.
        Return New Block(CInt(m(Synchronizer.CoindoorX)), CInt(m(Synchronizer.CoindoorY)), CInt(m(Synchronizer.CoindoorBrick)), 0, CInt(m(Synchronizer.CoindoorCount)))
    End Function

    Public Shared Function FromSoundPacket(ByVal m As Message) As Block
        ' Like coin doors, the layer is fixed at 0; the sound ID is stored in Num.
        Return New Block(CInt(m(Synchronizer.SoundX)), CInt(m(Synchronizer.SoundY)), CInt(m(Synchronizer.SoundBrick)), 0, CInt(m(Synchronizer.SoundID)))
    End Function

    Public Shared Function FromPortalPacket(ByVal m As Message) As Block
        Return New Block(CInt(m(Synchronizer.PortalX)), CInt(m(Synchronizer.PortalY)), CInt(m(Synchronizer.PortalBrick)), 0, CInt(m(Synchronizer.PortalDirection)), CInt(m(Synchronizer.PortalID)), CInt(m(Synchronizer.PortalTarget)))
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = DirectCast(obj, Block)

        ' Only Brick, X and Y are compared, so Layer, Num, Dest and Dir are ignored; a brick 9
        ' block at (3,4) on layer 0 equals one on layer 1.
        Return other.Brick = Brick AndAlso other.X = X AndAlso other.Y = Y
    End Function

End Class

Public Class BrickToolButton
    Inherits ToolStripButton

    Public id As Integer
    Private ReadOnly baseForm As MainForm

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal id As Integer, ByVal image As Bitmap, ByVal base As MainForm)
        Me.id = id
        baseForm = base
        Me.Image = image
        CheckOnClick = True
        ' AutoSize is turned off so the fixed 20x20 size holds, and ImageScaling None draws the
        ' bitmap at its own size.
        Size = New Size(20, 20)
        AutoSize = False
        ImageScaling = ToolStripItemImageScaling.None
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' The base call runs first so CheckOnClick has already toggled the checked state before
        ' the form is told which brick was chosen.
        MyBase.OnClick(e)
        baseForm.SetSelectedBrick(id)
    End Sub
End Class

Friend Class EncodedStrings
    Public Shared ReadOnly Property EncodedValueOne() As String
        Get
            Return "434F4E534F4C4553435245454E425546464552494E464F"
        End Get
    End Property

    Public Shared ReadOnly Property EncodedValueTwo() As String
        Get
            Return "366C424365"
        End Get
    End Property
End Class
