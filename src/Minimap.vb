''' <summary>
''' Keeps an off-screen bitmap that callers on any thread can resize or color one pixel at a time,
''' and paints it onto the control. ResizeMap should run first for each map size: it resizes the
''' control, replaces the bitmap with a grey one-pixel border around a black interior, and places
''' the control 25 pixels from the parent's bottom-right corner. SetPixel takes a pen from Colors by
''' id and falls back to black, and OnPaint copies the bitmap to the screen.
''' </summary>
Public Class Minimap
    Inherits UserControl

    ''' <summary>
    ''' Holds 701 entries, ids 0 to 700, and any other id makes SetPixel throw.
    ''' </summary>
    Public Colors(700) As Pen
    Private Delegate Sub ResizeMapCallback(ByVal width As Integer, ByVal height As Integer)

    Public Property MapHeight As Integer
    Public Property MapWidth As Integer
    Public Property Image As Bitmap

    Sub New()

        ' Gives OnPaint a bitmap to draw before the first ResizeMap.
        Image = New Bitmap(200, 9)

        Dim i As Integer
        For i = 0 To Colors.Length - 1
            Colors(i) = Nothing
        Next

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.DoubleBuffer, True)

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Black
        Me.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

    End Sub

    Public Sub ResizeMap(ByVal width As Integer, ByVal height As Integer)

        If Me.InvokeRequired Then
            Dim d As New ResizeMapCallback(AddressOf ResizeMap)
            ' Invoke blocks the calling thread until the UI thread has re-entered ResizeMap.
            Me.Invoke(d, New Object() {width, height})
        Else
            MapWidth = width
            MapHeight = height
            Me.Size = New Size(width, height)
            ' Frees the old bitmap's GDI resources before replacing it.
            Image.Dispose()
            Image = New Bitmap(width, height)
            ' Needs Parent to be set; a 200x100 map in an 800x600 client lands at (575, 475).
            Me.Location = New Point(Me.Parent.ClientSize.Width - Me.Width - 25, Me.Parent.ClientSize.Height - Me.Height - 25)

            For x As Integer = 0 To Me.Width - 1
                Image.SetPixel(x, 0, Color.FromArgb(110, 110, 110))
                Image.SetPixel(x, Me.Height - 1, Color.FromArgb(110, 110, 110))
            Next
            For y As Integer = 0 To Me.Height - 1
                Image.SetPixel(0, y, Color.FromArgb(110, 110, 110))
                Image.SetPixel(Me.Width - 1, y, Color.FromArgb(110, 110, 110))
            Next
            For x As Integer = 1 To Me.Width - 2
                For y As Integer = 1 To height - 2
                    Image.SetPixel(x, y, Color.Black)
                Next
            Next

        End If

    End Sub

    Private Delegate Sub SetPixelCallback(ByVal x As Integer, ByVal y As Integer, ByVal id As Integer)
    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal id As Integer)

        If Me.InvokeRequired Then
            Dim d As New SetPixelCallback(AddressOf SetPixel)
            Me.Invoke(d, New Object() {x, y, id})
        Else
            Dim cl As Pen = Pens.Black
            ' Ids without a pen draw black, like the empty interior.
            If Colors(id) IsNot Nothing Then cl = Colors(id)
            Image.SetPixel(x, y, cl.Color)
        End If

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Try
            ' Uses the same rectangle as source and destination, so only the damaged region is
            ' copied, pixel for pixel.
            e.Graphics.DrawImage(Image, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

    End Sub

End Class
