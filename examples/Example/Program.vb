''' <summary>
''' Runs a web search on the words of the command line and prints what comes back.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim reply As WebResponse = New WebSearch().Execute(String.Join(" ", args))
        If reply Is Nothing Then
            Console.WriteLine("Give the words to search for.")
            Return
        End If

        Console.WriteLine("Estimated results: " & reply.Data.Cursor.EstimatedResultCount)
        For Each result As WebResult In reply.Data.Results
            Console.WriteLine(result.TitleNoFormatting & " - " & result.Url)
        Next
    End Sub
End Module
