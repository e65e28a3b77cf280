''' <summary>
''' Converts a level between the in-memory World and several file formats: an XML serialization, the
''' binary ".eelevel" and ".sav" layouts, and PNG images whose pixel colours map to block ids. The
''' file-name constructor chooses a loader from the extension and fills currWorld, and Save chooses
''' a writer the same way, so a converter built from one format can write any other. FromInit fills
''' currWorld from a message instead. ConvertBlock shifts block ids between the two numbering
''' schemes used by the Animator ".sav" reader.
''' </summary>
Public Class WorldConverter
    ''' <summary>
    ''' The world every loader replaces and every writer reads; only FromPic and the constructors
    ''' consult anything else.
    ''' </summary>
    Public Property currWorld As World
    ''' <summary>
    ''' Indexed by block id: in FromPic, a pixel becomes the id at which a pen of the same ARGB
    ''' colour sits.
    ''' </summary>
    Public Property colors As System.Drawing.Pen()

    ''' <summary>
    ''' Maps ids by fixed offsets. EEToAnimator(10) gives 138 and AnimatorToEE(138) gives 10. For
    ''' 550, EEToAnimator gives 294 and AnimatorToEE(294) gives 550 again, because 294 - 128 is
    ''' outside 0..63. All other ids are shifted by 1024.
    ''' </summary>
    Public Structure ConvertBlock
        Private reserved As Integer

        Public Function EEToAnimator(id As Integer) As Integer
            ' Ids 0, 43, 77, 83, 242 and 1000 all become 127, and AnimatorToEE turns 127 back into
            ' 0.
            If id = 0 Or id = 43 Or id = 77 Or id = 83 Or id = 242 Or id = 1000 Then Return 127

            If id >= 0 And id <= 63 Then
                Return id + 128
            ElseIf id >= 500 And id <= 600 Then
                Return id - 256
            Else
                Return id + 1024
            End If
        End Function
        Public Function AnimatorToEE(id As Integer) As Integer
            If id = 127 Then Return 0

            ' The ranges are tested in the same order as in EEToAnimator, so the first matching
            ' range undoes the forward shift.
            If (id - 128) >= 0 And (id - 128) <= 63 Then
                Return id - 128
            ElseIf (id + 256) >= 500 And (id + 256) <= 600 Then
                Return id + 256
            Else
                Return id - 1024
            End If
        End Function
    End Structure

    Public Sub New()
        currWorld = New World()
        ' Bounds 0..700, so ids up to 700 can each own a pen.
        colors = New System.Drawing.Pen(700) {}
    End Sub
    Public Sub New(ByVal fileName As String, Optional ByVal colors() As System.Drawing.Pen = Nothing)
        currWorld = New World()

        Me.colors = New System.Drawing.Pen(700) {}

        If colors IsNot Nothing Then
            Me.colors = colors
        End If

        ' Only the text after the last dot counts, and the Select Case match is case-sensitive. An
        ' extension that matches no case, or a name without a dot, leaves the empty World from the
        ' line above.
        Dim split = fileName.Split(".")
        Select Case split(split.Length - 1)
            Case "xml"
                LoadDataXML(fileName)
            Case "eelevel"
                LoadDataOld(fileName)
            Case "sav"
                ' The whole file is read as text just to test the prefix. The V04 loader also
                ' accepts the V05 header, and files without the prefix take the headerless layout.
                If My.Computer.FileSystem.ReadAllText(fileName).StartsWith("ANIMATOR SAV") Then
                    LoadAnimatorSavV04(fileName)
                Else
                    LoadAnimatorSavGlobal(fileName)
                End If
            Case "png"
                FromPic(fileName)
        End Select
    End Sub
    Public Sub New(ByVal world As World)
        colors = New System.Drawing.Pen(700) {}

        currWorld = world
    End Sub

    Public Sub Save(ByVal filename As String, Optional ByVal image As System.Drawing.Bitmap = Nothing)
        Dim split = filename.Split(".")
        ' A supplied bitmap wins over the extension, so any name with an image is written as PNG.
        If image IsNot Nothing Then
            ToPic(filename, image)
            Return
        End If
        Select Case split(split.Length - 1)
            Case "xml"
                SaveDataXML(filename)
            Case "eelevel"
                SaveDataOld(filename)
            Case "sav"
                SaveAnimatorSavGlobal(filename)
        End Select
    End Sub

    Private Sub LoadDataOld(ByVal fileName as String)
        Dim br As System.IO.BinaryReader

        br = New System.IO.BinaryReader(New System.IO.FileStream(fileName, IO.FileMode.Open))

        ' Layout: Int16 width, Int16 height, one byte, one boolean, then two Int16 ids per cell.
        ' This matches what SaveDataOld writes.
        currWorld = New World(br.ReadInt16(), br.ReadInt16())
        br.ReadByte()
        br.ReadBoolean()

        ' Column-major: x is the outer loop. For each cell the foreground (layer 0) is read before
        ' the background (layer 1).
        For x As Integer = 0 To currWorld.width - 1
            For y As Integer = 0 To currWorld.height - 1
                currWorld.blocks(x)(y)(0) = New Block(x, y, br.ReadInt16(), 0)
                currWorld.blocks(x)(y)(1) = New Block(x, y, br.ReadInt16(), 1)
            Next
        Next

        br.Close()

        Return
    End Sub
    Private Sub SaveDataOld(ByVal fileName As String)
        Dim bw As System.IO.BinaryWriter
        Dim x As Short
        Dim width As Short
        Dim height As Short
        Dim lastX As Short

        bw = New System.IO.BinaryWriter(New System.IO.FileStream(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write))

        width = CShort(currWorld.width)
        height = CShort(currWorld.height)

        bw.Write(width)
        bw.Write(height)

        ' Fixed values fill the two header fields that LoadDataOld skips.
        bw.Write(CByte(&H2))
        bw.Write(False)

        lastX = CShort(width - 1)

        For x = 0 To lastX
            For y As Short = 0 To CShort(height - 1)
                bw.Write(CShort(currWorld.blocks(x)(y)(0).Brick))
                bw.Write(CShort(currWorld.blocks(x)(y)(1).Brick))
            Next
        Next

        bw.Close()
    End Sub
    Private Sub LoadDataXML(ByVal fileName As String)
        Dim serialise As System.Xml.Serialization.XmlSerializer
        Dim reader As System.IO.StreamReader

        If String.IsNullOrEmpty(fileName) Then Throw New ArgumentException("File Name cannot be empty", "fileName")

        serialise = New System.Xml.Serialization.XmlSerializer(currWorld.GetType())
        reader = New System.IO.StreamReader(fileName)

        Try
            currWorld = CType(serialise.Deserialize(reader), World)
        Finally
            reader.Close()
        End Try
        Try
            ' Only a world with a third layer at (0,0) is rewritten. Non-zero layer-2 blocks
            ' replace layer 0, and ReDim Preserve then trims every cell to two layers.
            If currWorld.blocks(0)(0)(2) IsNot Nothing Then
                For x As Integer = 0 To currWorld.width - 1
                    For z As Integer = 0 To currWorld.height - 1
                        If Not currWorld.blocks(x)(z)(2).Brick = 0 Then currWorld.blocks(x)(z)(0) = currWorld.blocks(x)(z)(2)
                        ReDim Preserve currWorld.blocks(x)(z)(1)
                    Next
                Next
            End If
        Catch ex As Exception

        End Try

        Return
    End Sub
    Private Sub SaveDataXML(ByVal fileName As String)
        Dim serialise As System.Xml.Serialization.XmlSerializer
        Dim writer As System.IO.StreamWriter

        serialise = New System.Xml.Serialization.XmlSerializer(currWorld.GetType())


        ' An empty name returns without writing anything.
        If String.IsNullOrEmpty(fileName) Then Return

        writer = New System.IO.StreamWriter(fileName)

        serialise.Serialize(writer, currWorld)

        writer.Close()

        Return
    End Sub

#Region "Animator save objects"
    Private Sub LoadAnimatorSavGlobal(ByVal fileName As String)
        Dim fs As System.IO.FileStream
        Dim br As System.IO.BinaryReader

        fs = New System.IO.FileStream(fileName, System.IO.FileMode.Open)
        br = New System.IO.BinaryReader(fs)

        ' Unlike the other binary formats, width and height are Int32 here, and cells are stored
        ' row-major (y outer).
        currWorld = New World(br.ReadInt32(), br.ReadInt32())

        For y As Integer = 0 To currWorld.height - 1
            For x As Integer = 0 To currWorld.width - 1
                Dim blockId As Integer = br.ReadInt16()

                currWorld.blocks(x)(y)(0) = New Block(x, y, blockId, 0)
                currWorld.blocks(x)(y)(1) = New Block(x, y, br.ReadInt16(), 1)

                ' Some ids carry extra data after the two layer ids: 43, 78 and 83 are followed by
                ' an Int16 stored as Num on layer 0, and 242 by four bytes that are skipped. These
                ' must be consumed, or every later cell would be misread.
                Select Case blockId
                    Case 43, 78, 83
                        currWorld.blocks(x)(y)(0).Num = br.ReadInt16()
                    Case 242
                        br.ReadInt32()
                End Select
            Next
        Next

        br.Close()

        Return
    End Sub
    Private Sub SaveAnimatorSavGlobal(ByVal fileName As String)
        Dim fs As System.IO.FileStream
        Dim bw As System.IO.BinaryWriter

        fs = New System.IO.FileStream(fileName, System.IO.FileMode.Create)
        bw = New System.IO.BinaryWriter(fs)

        bw.Write(currWorld.width)
        bw.Write(currWorld.height)

        For y As Integer = 0 To currWorld.height - 1
            For x As Integer = 0 To currWorld.width - 1
                Dim smallNum As Short = 0
                ' Goes through the id's string form. An id outside the Int16 range fails to parse
                ' and is written as 0.
                Short.TryParse(CStr(currWorld.blocks(x)(y)(0).Brick), smallNum)
                bw.Write(smallNum)

                Dim bigNum As Short = 0
                Short.TryParse(CStr(currWorld.blocks(x)(y)(1).Brick), bigNum)
                bw.Write(bigNum)

                ' Writes the same per-id trailers that LoadAnimatorSavGlobal expects, so the two
                ' stay in step.
                Select Case smallNum
                    Case 43, 78, 83
                        Dim num As Short = 0
                        Short.TryParse(CStr(currWorld.blocks(x)(y)(0).Num), num)
                        bw.Write(num)
                    Case 242
                        bw.Write(Integer.MaxValue)
                End Select
            Next
        Next

        bw.Close()

        Return
    End Sub
    Private Sub LoadAnimatorSavV05(ByVal fileName As String)
    End Sub
    Private Sub LoadAnimatorSavV04(ByVal fileName As String)
        Dim br As New System.IO.BinaryReader(New System.IO.FileStream(fileName, System.IO.FileMode.Open))
        Dim convert As New ConvertBlock()
        ' The header is 16 characters, such as "ANIMATOR SAV V05", and it picks which header
        ' layout follows.
        Dim header = br.ReadChars(16)
        Dim isV5 = New String(header) = "ANIMATOR SAV V05"

        If isV5 Then
            ' V05 skips two Int16 values before its Int16 width and height. V04 puts width and
            ' height first, then skips one Int16.
            br.ReadInt16()

            br.ReadInt16()

            currWorld = New World(br.ReadInt16(), br.ReadInt16())

            Dim blockId As Integer

            ' Layer 1 (background) is stored before layer 0, each layer row-major, and ids are
            ' converted with AnimatorToEE.
            For z As Integer = 1 To 0 Step -1 ''for every layer in the block
                For y As Integer = 0 To currWorld.height - 1 ''for every column
                    For x As Integer = 0 To currWorld.width - 1 ''for every row

                        blockId = convert.AnimatorToEE(br.ReadInt16())

                        currWorld.blocks(x)(y)(z) = New Block(x, y, blockId, z)
                    Next
                Next
            Next
        ElseIf New String(header) = "ANIMATOR SAV V04" Then
            currWorld = New World(br.ReadInt16(), br.ReadInt16())

            br.ReadInt16()
            Dim blockId As Integer

            For z As Integer = 1 To 0 Step -1 ''for every layer in the block
                For y As Integer = 0 To currWorld.height - 1 ''for every column
                    For x As Integer = 0 To currWorld.width - 1 ''for every row

                        blockId = convert.AnimatorToEE(br.ReadInt16())

                        currWorld.blocks(x)(y)(z) = New Block(x, y, blockId, z)
                    Next
                Next
            Next
        Else
            br.Close()
            ' The reader is closed before throwing, so an unknown header leaves the file unlocked.
            Throw New Exception("This save type is not supported: " + New String(header))
        End If

        br.Close()

        Return
    End Sub
#End Region

    Private Sub FromPic(ByVal fileName As String)
        Dim picBm As System.Drawing.Bitmap
        Dim x As Integer
        Dim y As Integer

        picBm = CType(System.Drawing.Image.FromFile(fileName), System.Drawing.Bitmap)

        currWorld = New World(picBm.Width, picBm.Height)

        For x = 0 To picBm.Width - 1
            For y = 0 To picBm.Height - 1
                Dim pixel = picBm.GetPixel(x, y)
                Dim blockValue As Integer = 0

                ' The first non-empty pen whose ARGB equals the pixel wins. A pixel with no
                ' matching pen keeps block value 0.
                For Each clrPen As Pen In colors
                    If clrPen IsNot Nothing AndAlso clrPen.Color.ToArgb() = pixel.ToArgb() Then
                        ' IndexOf finds the first slot holding this same pen object, which is the
                        ' same slot the loop matched.
                        blockValue = System.Array.IndexOf(colors, clrPen)
                        Exit For
                    End If
                Next

                ' Each pixel fills one layer only. Values below World.BACKGROUND_START go to the
                ' foreground and the rest go to the background.
                If blockValue < World.BACKGROUND_START Then
                    currWorld.blocks(x)(y)(0) = New Block(x, y, blockValue, 0)
                Else
                    currWorld.blocks(x)(y)(1) = New Block(x, y, blockValue, 1)
                End If
            Next
        Next

        picBm.Dispose()
    End Sub
    Private Sub ToPic(ByVal filename As String, ByVal image As System.Drawing.Bitmap)
        If Not My.Computer.FileSystem.FileExists(filename) Then
            ' Makes sure the file exists and is released before the bitmap writes PNG data into
            ' it.
            IO.File.Create(filename).Dispose()
        End If

        image.Save(filename, System.Drawing.Imaging.ImageFormat.Png)
    End Sub

    Public Sub FromInit(m As Message)
        ' The level's size travels in the init's unnamed fields 14 and 15.
        currWorld = New World(CInt(m(14)), CInt(m(15)))

        ' Block records start at Synchronizer.InitRoomdataStart in groups of four. Each group
        ' holds the id at offset 0 and X, Y and layer at the World.ROOMDATA offsets, and each
        ' block overwrites the cell it names.
        For i As Integer = Synchronizer.InitRoomdataStart To m.Count - 4 Step 4
            Dim brick = New Block(CInt(m(i + World.ROOMDATA_X)), CInt(m(i + World.ROOMDATA_Y)), CInt(m(i)), CInt(m(i + World.ROOMDATA_LAYER)))
            currWorld.blocks(brick.X)(brick.Y)(brick.Layer) = brick
        Next
    End Sub
End Class
