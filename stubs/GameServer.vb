' Stand-in for the game's server, in this process: levels kept in memory by level id. A new level is
' empty, 200 x 200, bordered with brick 9, and has its own random key. "init" answers with the level
' (its key in ROT13, its size in fields 14 and 15, then brick, layer, x, y of every cell from field 18);
' "access" gives the edit key (the first one given to a level becomes its own); a message whose type is
' the level's key places a block (layer, x, y, brick) for a connection holding the edit key, and every
' connection that asked for the init is told of it in a "block" message.
Friend Class GameServer
    Private Class Level
        Public ReadOnly Key As String = RandomKey()
        Public EditKey As String
        Public ReadOnly Bricks(199, 199, 1) As Integer
        Public ReadOnly Listeners As New List(Of ReservedTypeTwo)

        Public Sub New()
            For i As Integer = 0 To 199
                Bricks(i, 0, 0) = 9
                Bricks(i, 199, 0) = 9
                Bricks(0, i, 0) = 9
                Bricks(199, i, 0) = 9
            Next
        End Sub
    End Class

    Private Shared ReadOnly Levels As New Dictionary(Of String, Level)
    Private Shared ReadOnly Rng As New Random()

    Private Shared Function RandomKey() As String
        Return New String(Enumerable.Range(0, 12).Select(Function(i) Chr(If(Rng.Next(2) = 0, 65, 97) + Rng.Next(26))).ToArray())
    End Function

    Private Shared Function Rot13(text As String) As String
        Return New String(text.Select(Function(c) If(Char.IsLetter(c), Chr((Asc(Char.ToLower(c)) - 97 + 13) Mod 26 + If(Char.IsUpper(c), 65, 97)), c)).ToArray())
    End Function

    Friend Shared Sub Receive(connection As ReservedTypeTwo, m As Message)
        Dim reply As Message
        Dim receivers As ReservedTypeTwo()
        SyncLock Levels
            If Not Levels.ContainsKey(connection.LevelId) Then Levels(connection.LevelId) = New Level()
            Dim level = Levels(connection.LevelId)
            Select Case m.Type
                Case "access"
                    If level.EditKey Is Nothing Then level.EditKey = CStr(m(0))
                    connection.CanEdit = CStr(m(0)) = level.EditKey
                    Return
                Case "init"
                    If Not level.Listeners.Contains(connection) Then level.Listeners.Add(connection)
                    Dim values = New List(Of Object)(New Object(17) {})
                    values(5) = Rot13(level.Key)
                    values(14) = level.Bricks.GetLength(0)
                    values(15) = level.Bricks.GetLength(1)
                    For x As Integer = 0 To level.Bricks.GetLength(0) - 1
                        For y As Integer = 0 To level.Bricks.GetLength(1) - 1
                            For z As Integer = 0 To 1
                                values.AddRange({level.Bricks(x, y, z), z, x, y})
                            Next
                        Next
                    Next
                    reply = New Message("init", values.ToArray())
                    receivers = {connection}
                Case level.Key
                    If Not connection.CanEdit Then Return
                    level.Bricks(CInt(m(1)), CInt(m(2)), CInt(m(0))) = CInt(m(3))
                    reply = New Message("block", CInt(m(0)), CInt(m(1)), CInt(m(2)), CInt(m(3)))
                    receivers = level.Listeners.ToArray()
                Case Else
                    Return
            End Select
        End SyncLock
        For Each receiver In receivers
            receiver.Deliver(reply)
        Next
    End Sub

    Friend Shared Sub Leave(connection As ReservedTypeTwo)
        SyncLock Levels
            If Levels.ContainsKey(connection.LevelId) Then Levels(connection.LevelId).Listeners.Remove(connection)
        End SyncLock
    End Sub
End Class
