' Stands in for the retired search service: starts SearchServer on 127.0.0.1 and waits.

Module Program
    ''' <summary>
    ''' The first argument is the port, 8765 when none is given.
    ''' </summary>
    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8765)
        Using server As New SearchServer(port)
            server.Start()
            Console.WriteLine("Listening on http://127.0.0.1:" & port & "/ajax/services/search/")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub
End Module
