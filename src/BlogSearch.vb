''' <summary>
''' Runs a blog search: the optional scoring value becomes an extra query parameter, passed with the
''' Blog type and a required query to the inherited Execute; the string overload sets Query first.
''' </summary>
Public Class BlogSearch
    Inherits Search

    ''' <summary>
    ''' r=Relevancy, d=Date
    ''' </summary>
    Public Property Scoring As String

    ''' <summary>
    ''' Searchs for blog entries
    ''' </summary>
    Public Overloads Function Execute() As BlogResponse
        Dim additional_query As New System.Text.StringBuilder
        If Not String.IsNullOrEmpty(Me.Scoring) Then
            ' Lowercased and escaped, so "D" becomes "&scoring=d"; null or empty Scoring adds
            ' nothing.
            additional_query.Append("&scoring=" & Uri.EscapeDataString(Me.Scoring.ToLower))
        End If
        Return Execute(SearchType.Blog, additional_query.ToString, True)
    End Function

    Public Overloads Function Execute(ByVal searchQuery As String) As BlogResponse
        Me.Query = searchQuery
        Return Execute()
    End Function
End Class
