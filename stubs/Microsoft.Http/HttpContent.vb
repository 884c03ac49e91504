' Stands in for the HttpContent of the Microsoft.Http assembly, which NuGet does not serve.
' It holds only the ReadAsString that Search.vb calls.

''' <summary>
''' The body of a reply, already read as text.
''' </summary>
Public Class HttpContent

    Private _Body As String

    Friend Sub New(body As String)
        _Body = body
    End Sub

    Public Function ReadAsString() As String
        Return _Body
    End Function
End Class
