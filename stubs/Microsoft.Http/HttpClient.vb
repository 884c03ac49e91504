' Stands in for the HttpClient of the Microsoft.Http assembly, which NuGet does not serve.
' It holds only what Search.vb calls; System.Net.Http.HttpClient sends the request.

''' <summary>
''' Sends GET requests and hands back the whole reply.
''' </summary>
Public Class HttpClient
    Implements IDisposable

    Private ReadOnly _Client As New Global.System.Net.Http.HttpClient()

    ''' <summary>
    ''' Fetches address and reads the reply body, whatever the HTTP status.
    ''' </summary>
    Public Function [Get](address As Uri) As HttpResponseMessage
        Using reply = _Client.GetAsync(address).GetAwaiter().GetResult()
            Return New HttpResponseMessage(New HttpContent(reply.Content.ReadAsStringAsync().GetAwaiter().GetResult()))
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Client.Dispose()
    End Sub
End Class
