''' <summary>
''' Enlarges the console buffer and turns on visual styles, then runs MainForm's message loop until
''' it closes.
''' </summary>
Friend Module AppStartup
    Public Sub Main()
        Console.BufferHeight = 3000
        Application.EnableVisualStyles()
        Application.Run(New MainForm())
    End Sub
End Module
