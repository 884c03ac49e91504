Public Class NewsSearch
    Inherits Search

    ''' <summary>
    ''' r=Relevancy, d=Date
    ''' </summary>
    Public Property ResultOrder As String = "r"

    ''' <summary>
    ''' Location to search for stories
    ''' </summary>
    Public Property Location As String

    ''' <summary>
    ''' To search historical stories, use search ID, found on an article page. This must be avaliable for the search to work
    ''' </summary>
    Public Property QuoteId As String

    ''' <summary>
    ''' Sets what topic you want to search for. 'foo', 'table', ...
    ''' </summary>
    Public Property Topic As String

    ''' <summary>
    ''' To see version of news homepage other than default, use params like us, uk, au, ie, it, en_uk, en_in, etc...
    ''' </summary>
    Public Property Edition As String

    ''' <summary>
    ''' Searchs for news
    ''' </summary>
    Public Overloads Function Execute() As NewsResponse
        Dim additional_query As New System.Text.StringBuilder
        ' A QuoteId finds stories on its own, so only then may the query be empty.
        Dim queryRequired As Boolean = True

        ' "r" in any case is the default order and is not sent; "D" goes out as "&scoring=d".
        If Not String.IsNullOrEmpty(Me.ResultOrder) AndAlso Not String.Equals(Me.ResultOrder.ToLower, "r") Then
            additional_query.Append("&scoring=" & Uri.EscapeDataString(Me.ResultOrder.ToLower))
        End If
        If Not String.IsNullOrEmpty(Me.Location) Then
            ' Location and QuoteId are escaped but keep their case, unlike Topic and Edition.
            additional_query.Append("&geo=" & Uri.EscapeDataString(Me.Location))
        End If
        If Not String.IsNullOrEmpty(Me.QuoteId) Then
            additional_query.Append("&qsid=" & Uri.EscapeDataString(Me.QuoteId))
            queryRequired = False
        End If
        If Not String.IsNullOrEmpty(Me.Topic) Then
            additional_query.Append("&topic=" & Uri.EscapeDataString(Me.Topic.ToLower))
        End If
        If Not String.IsNullOrEmpty(Me.Edition) Then
            ' "EN_UK" is sent as "&ned=en_uk".
            additional_query.Append("&ned=" & Uri.EscapeDataString(Me.Edition.ToLower))
        End If

        Return Execute(SearchType.News, additional_query.ToString, queryRequired)
    End Function

    Public Overloads Function Execute(ByVal searchQuery As String) As NewsResponse
        ' The query stays set on the instance for later calls without an argument.
        Me.Query = searchQuery
        Return Execute()
    End Function
End Class
