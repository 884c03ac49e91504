''' <summary>
''' Starts the search-service stand-in on a free loopback port, points ServiceUrl at it, and
''' keeps what it prints of each request it is sent.
''' </summary>
Public Class ServiceFixture
    Implements IDisposable

    Private ReadOnly _Server As Global.SearchService.SearchServer
    Private ReadOnly _Requests As New IO.StringWriter()

    Public Sub New()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()

        Console.SetOut(_Requests)
        _Server = New Global.SearchService.SearchServer(port)
        _Server.Start()
        Global.Google.Search.My.MySettings.Default("ServiceUrl") = "http://127.0.0.1:" & port & "/ajax/services/search/"
    End Sub

    ''' <summary>
    ''' The path and query of the last request the stand-in was sent.
    ''' </summary>
    Public ReadOnly Property LastRequest As String
        Get
            Return _Requests.ToString().Split(Environment.NewLine, StringSplitOptions.RemoveEmptyEntries).Last()
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _Server.Dispose()
    End Sub
End Class
