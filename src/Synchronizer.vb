''' <summary>
''' Keeps a server world in step with a connection and pushes a client world's differing blocks to
''' it. The connection constructor subscribes Game_DataReceived, which builds ServerWorld from the
''' "init" message and then writes each incoming block into it, raising GotWorld and ServerBlock.
''' SyncWithClient needs both worlds set first; it lists the blocks whose ids differ and sends them
''' in passes. While the shared SyncClient flag is on, Game_DataReceived counts each arrival that
''' matches the list. After each pass the counted blocks are dropped and the rest are resent.
''' </summary>
Public Class Synchronizer
    ''' <summary>
    ''' Supplies the DataReceived and Disconnected events and is the target of Send; only the
    ''' connection constructor sets it.
    ''' </summary>
    Private ReadOnly _connection As ReservedTypeTwo
    Public ClientWorld As World
    Public ServerWorld As World
    Private _totalBlocks As Integer
    Private _syncBlocks As Integer
    Private ReadOnly _blockList As List(Of Block)
    Private ReadOnly _blocksPlaced As List(Of Block)

    ''' <summary>
    ''' The value from the init message after DeRot, sent first with every block.
    ''' </summary>
    Private _token As String
    ''' <summary>
    ''' Shared by all instances; SyncWithClient sets it and clears it again, and while it is on,
    ''' arriving blocks are counted against the send list.
    ''' </summary>
    Public Shared SyncClient As Boolean = False

    ''' <summary>
    ''' Sets up empty lists and zero counts; _connection stays Nothing, so an instance made this way
    ''' has nothing to send through.
    ''' </summary>
    Public Sub New()
        _syncBlocks = 0
        _blockList = New List(Of Block)()
        _totalBlocks = 0
        _token = String.Empty
        _blocksPlaced = New List(Of Block)()
    End Sub

    Public Sub New(ByVal connection As ReservedTypeTwo)
        ' Runs the parameterless constructor first so the lists exist before any handler can run.
        Me.New()
        _connection = connection
        AddHandler _connection.DataReceived, AddressOf Game_DataReceived
        AddHandler _connection.Disconnected, AddressOf _connection_Disconnected
    End Sub

    Private Sub Game_DataReceived(sender As Object, m As Message)
        If m.Type = "init" Then
            ' The init message must come before any block message, since block messages are
            ' written into ServerWorld.
            _token = DeRot(CStr(m(InitKey)))
            Dim converter = New WorldConverter()
            converter.FromInit(m)
            ServerWorld = converter.currWorld
            RaiseEvent GotWorld(Me, ServerWorld)
            Return
        End If

        ' Nothing means the message is not a block, so it is ignored.
        Dim brick = Block.FromPacket(m)
        If brick Is Nothing Then Return
        ServerWorld.blocks(brick.X)(brick.Y)(brick.Layer) = brick
        ' Counts an arrival only during a sync and only when it matches a block still on the send
        ' list; SyncUpdate then reports confirmed against total.
        If SyncClient AndAlso _blockList.Contains(brick) Then
            _blocksPlaced.Add(brick)
            _syncBlocks += 1
            RaiseEvent SyncUpdate(Me, _syncBlocks, _totalBlocks)
        End If
        RaiseEvent ServerBlock(Me, brick)
    End Sub

    Private Sub _connection_Disconnected(ByVal sender As Object, ByVal reason As String)
        Console.WriteLine("Disconnected: " & reason)
    End Sub

    Public Delegate Sub ServerBlockEventHandler(ByVal sender As Synchronizer, ByVal brick As Block)
    Public Event ServerBlock As ServerBlockEventHandler
    Public Delegate Sub SyncUpdateEventHandler(ByVal sender As Synchronizer, ByVal syncedBlocks As Integer, ByVal totalBlocks As Integer)
    Public Event SyncUpdate As SyncUpdateEventHandler
    Public Delegate Sub GotWorldEventHandler(ByVal sender As Synchronizer, ByVal newWorld As World)
    Public Event GotWorld As GotWorldEventHandler

    ''' <summary>
    ''' Positions of fields in the init message; InitKey locates the value that DeRot turns into the
    ''' token.
    ''' </summary>
    Public Const InitOwner As Integer = 0
    Public Const InitTitle As Integer = 1
    Public Const InitPlays As Integer = 2
    Public Const InitWoots As Integer = 3
    Public Const InitTotalwoots As Integer = 4
    Public Const InitKey As Integer = 5
    Public Const InitUserID As Integer = 6
    Public Const InitUserName As Integer = 9
    Public Const InitHasCode As Integer = 10
    Public Const InitIsOwner As Integer = 11
    Public Const InitX As Integer = 12
    Public Const InitY As Integer = 13
    Public Const InitAllowPotions As Integer = 16
    Public Const InitRoomdataStart As Integer = 18

    ''' <summary>
    ''' Field positions within block, coin door, sound, portal and clear messages.
    ''' </summary>
    Public Const BlockLayer As Integer = 0
    Public Const BlockX As Integer = 1
    Public Const BlockY As Integer = 2
    Public Const BlockBrick As Integer = 3

    Public Const CoindoorX As Integer = 0
    Public Const CoindoorY As Integer = 1
    Public Const CoindoorBrick As Integer = 2
    Public Const CoindoorCount As Integer = 3

    Public Const SoundX As Integer = 0
    Public Const SoundY As Integer = 1
    Public Const SoundBrick As Integer = 2
    Public Const SoundID As Integer = 3

    Public Const PortalX As Integer = 0
    Public Const PortalY As Integer = 1
    Public Const PortalBrick As Integer = 2
    Public Const PortalDirection As Integer = 3
    Public Const PortalID As Integer = 4
    Public Const PortalTarget As Integer = 5

    Public Const ClearWidth As Integer = 0
    Public Const ClearHeight As Integer = 1

    ''' <summary>
    ''' Shifts each ASCII letter 13 places within its own case (ROT13) and leaves other characters
    ''' as they are, so applying it twice gives back the input; for example a becomes n and N
    ''' becomes A.
    ''' </summary>
    Public Function DeRot(ByVal str As String) As String
        Dim result As String = String.Empty
        For Each c As Char In str
            Dim b As Integer = Asc(c)
            If b >= 97 And b <= 122 Then
                If b > 109 Then
                    b = b - 13
                Else : b = b + 13
                End If
            ElseIf b >= 65 And b <= 90 Then
                If b > 77 Then
                    b = b - 13
                Else : b = b + 13
                End If
            End If
            result = result & Chr(b)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Swaps each position with a randomly chosen one, changing the list in place and returning
    ''' that same list.
    ''' </summary>
    Public Function Shuffle(ByVal l As List(Of Block))
        Dim tem As Block
        Dim r As New Random()
        For i As Integer = 0 To l.Count - 1
            Dim rn As Integer = r.Next(0, l.Count)
            tem = l.Item(i)
            l.Item(i) = l.Item(rn)
            l.Item(rn) = tem
        Next
        Return l
    End Function

    ''' <summary>
    ''' Throws before setting SyncClient if the sizes differ. Each call starts its counts and lists
    ''' afresh, and ends once a pass gets no block confirmed.
    ''' </summary>
    Public Sub SyncWithClient()
        If ClientWorld.width <> ServerWorld.width OrElse ClientWorld.height <> ServerWorld.height Then
            Throw New Exception("Incompatible world sizes")
        End If
        SyncClient = True
        _syncBlocks = 0
        _totalBlocks = 0
        _blockList.Clear()
        _blocksPlaced.Clear()
        ' Compares both layers of every cell by brick id; for example, a 2 by 2 world where only
        ' one foreground cell differs gives a total of 1 and one listed block.
        For x As Integer = 0 To ClientWorld.width - 1
            For y As Integer = 0 To ClientWorld.height - 1
                For z As Integer = 0 To 1
                    If ClientWorld.blocks(x)(y)(z).Brick <> ServerWorld.blocks(x)(y)(z).Brick Then
                        _totalBlocks += 1
                        _blockList.Add(ClientWorld.blocks(x)(y)(z))
                    End If
                Next
            Next
        Next

        Console.WriteLine("Syncing client")
        While True
            ' Each pass resends every block still listed, pausing 10 milliseconds between sends;
            ' confirmations arrive through Game_DataReceived.
            For Each brick As Block In _blockList
                _connection.Send(_token, brick.Layer, brick.X, brick.Y, brick.Brick)
                System.Threading.Thread.Sleep(10)
            Next
            If _syncBlocks < _totalBlocks Then

                ' Copies and then clears the confirmed list so the next pass counts only new
                ' arrivals, then drops the confirmed blocks from what gets resent.
                Dim placed As New List(Of Block)
                placed.AddRange(_blocksPlaced)
                _blocksPlaced.Clear()
                For Each brick As Block In placed
                    _blockList.Remove(brick)
                Next
                Console.WriteLine("Did a pass, still missing: " & _syncBlocks & "/" & _totalBlocks)
                ' The server took none of the blocks sent, so another pass would not either.
                If placed.Count = 0 Then Exit While
            Else

                ' Every block was confirmed; both counts are left equal at 1.
                _syncBlocks = 1
                _totalBlocks = 1
                Exit While
            End If
        End While

        ' Ends the counting of arriving blocks for every instance.
        SyncClient = False

        Console.WriteLine("Sync finished")
    End Sub
End Class
