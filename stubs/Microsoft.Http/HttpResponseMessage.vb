' Stands in for the HttpResponseMessage of the Microsoft.Http assembly, which NuGet does not
' serve. It holds only the Content that Search.vb reads.

''' <summary>
''' One reply of HttpClient.Get.
''' </summary>
Public Class HttpResponseMessage

    Private _Content As HttpContent

    Friend Sub New(content As HttpContent)
        _Content = content
    End Sub

    Public ReadOnly Property Content As HttpContent
        Get
            Return _Content
        End Get
    End Property
End Class
