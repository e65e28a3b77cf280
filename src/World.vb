' Holds a world as a grid of blocks indexed by x, then y, then layer. The sized constructor fills
' every cell with empty brick and background blocks, then overwrites the brick layer along all
' four edges with the border block id. The parameterless constructor leaves an empty grid with
' zero size.
Imports System.Xml.Serialization


<Serializable()> _
Public Class World
    Public Const ROOMDATA_LAYER As Integer = 1
    Public Const ROOMDATA_X As Integer = 2
    Public Const ROOMDATA_Y As Integer = 3
    Public Const DEFAULT_BORDER As Integer = 9
    Public Const DEFAULT_HEIGHT As Integer = 200
    Public Const DEFAULT_WIDTH As Integer = 200

    Public Const BACKGROUND_START As Integer = 500
    Public Const BACKGROUND_LAYER As Integer = 1
    Public Const BRICK_LAYER As Integer = 0
    Public Const DECORATION_LAYER As Integer = 2
    Public blocks()()() As Block = New Block(0)()() {}
    Public height As Integer = 0
    Public width As Integer = 0

    Sub New()

    End Sub
    Sub New(ByVal width As Integer, ByVal height As Integer)
        ' VB array bounds are upper indices, so width 200 gives columns 0 to 199.
        blocks = New Block(width - 1)()() {}
        Me.width = width
        Me.height = height

        For x As Integer = 0 To width - 1
            blocks(x) = New Block(height - 1)() {}
            For y As Integer = 0 To height - 1
                ' Bound 1 gives two slots, indices 0 and 1, matching the brick and background
                ' layers.
                blocks(x)(y) = New Block(1) {}
                blocks(x)(y)(BRICK_LAYER) = New Block(x, y, 0, BRICK_LAYER)
                blocks(x)(y)(BACKGROUND_LAYER) = New Block(x, y, 0, BACKGROUND_LAYER)
            Next y
        Next x


        'draw borders
        For x As Integer = 0 To width - 1
            ' These loops run after the fill and replace the brick layer along the edges, so
            ' corner cells are written by both loops with the same block.
            blocks(x)(0)(0) = New Block(x, 0, World.DEFAULT_BORDER, 0)
            blocks(x)(height - 1)(0) = New Block(x, height - 1, World.DEFAULT_BORDER, 0)
        Next
        For y As Integer = 0 To height - 1
            blocks(0)(y)(0) = New Block(0, y, World.DEFAULT_BORDER, 0)
            blocks(width - 1)(y)(0) = New Block(width - 1, y, World.DEFAULT_BORDER, 0)
        Next

    End Sub
End Class
