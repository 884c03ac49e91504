' Stands in for the retired search service that Search.vb addresses: it answers the library's
' requests on 127.0.0.1 from the made-up items of data.json.

''' <summary>
''' Answers GET /ajax/services/search/{kind} with a JSON reply of the shape the Response classes
''' read, one request at a time, and prints the path and query of each request.
''' </summary>
Public Class SearchServer
    Implements IDisposable

#Region " Fields "
    Private Const Root As String = "/ajax/services/search/"
    ''' <summary>
    ''' Parameters that neither select nor narrow the items.
    ''' </summary>
    Private Shared ReadOnly NotOptions As String() = {"q", "v", "rsz", "start", "hl", "key", "scoring"}
    ''' <summary>
    ''' The keys that date an item, for scoring=d.
    ''' </summary>
    Private Shared ReadOnly DateKeys As String() = {"publishedDate", "published", "applicationDate"}

    ''' <summary>
    ''' Writes text as it is, such as "<b>" and "&", and not as \u escapes.
    ''' </summary>
    Private Shared ReadOnly Relaxed As New JsonSerializerOptions With {.Encoder = Encodings.Web.JavaScriptEncoder.UnsafeRelaxedJsonEscaping}

    Private ReadOnly _Listener As New HttpListener()
    Private ReadOnly _Items As JsonObject
#End Region

#Region " Constructors "
    Public Sub New(port As Integer)
        _Listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        Using data = GetType(SearchServer).Assembly.GetManifestResourceStream("data.json")
            _Items = JsonNode.Parse(data).AsObject()
        End Using
    End Sub
#End Region

#Region " Public methods "
    Public Sub Start()
        _Listener.Start()
        Task.Run(AddressOf Listen)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Close()
    End Sub
#End Region

#Region " Private methods "
    Private Async Function Listen() As Task
        Do
            Dim context As HttpListenerContext
            Try
                context = Await _Listener.GetContextAsync()
            Catch ex As Exception When Not _Listener.IsListening
                Return
            End Try
            Answer(context)
        Loop
    End Function

    Private Sub Answer(context As HttpListenerContext)
        Console.WriteLine(context.Request.RawUrl)
        Dim parts As String() = context.Request.RawUrl.Split("?"c, 2)
        Dim kind As String = If(parts(0).StartsWith(Root), parts(0).Substring(Root.Length), "")

        Using output = context.Response
            If Not _Items.ContainsKey(kind) Then
                output.StatusCode = 404
                Return
            End If
            Dim args As NameValueCollection = HttpUtility.ParseQueryString(If(parts.Length > 1, parts(1), ""))
            Dim body As Byte() = Encoding.UTF8.GetBytes(Reply(kind, args, context.Request.Url.GetLeftPart(UriPartial.Path)).ToJsonString(Relaxed))
            output.ContentType = "application/json; charset=utf-8"
            output.OutputStream.Write(body, 0, body.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Selects the items of kind that q (or, for news with no q, qsid) asks for, narrows them by
    ''' the other parameters and returns the page that rsz and start give.
    ''' </summary>
    Private Function Reply(kind As String, args As NameValueCollection, address As String) As JsonObject
        Dim q As String = If(args("q"), "")
        Dim size As Integer = If(args("rsz") Is Nothing OrElse args("rsz") = "small", 4, If(args("rsz") = "large", 8, 0))
        Dim quote As String = If(kind = "news" AndAlso q = "", args("qsid"), Nothing)
        Dim start As Integer = 0

        If args("v") <> "1.0" Then Return Failure("invalid version: " & args("v"))
        If size = 0 Then Return Failure("invalid result size: " & args("rsz"))
        If q = "" AndAlso String.IsNullOrEmpty(quote) Then Return Failure("invalid query: the query is empty")
        If args("start") IsNot Nothing AndAlso Not Integer.TryParse(args("start"), start) Then Return Failure("invalid start: " & args("start"))

        Dim words As String() = q.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
        Dim options = args.AllKeys.Where(Function(key) key IsNot Nothing AndAlso Not NotOptions.Contains(key))
        Dim selection = _Items(kind).AsArray().Where(
            Function(item) If(quote Is Nothing,
                              words.All(Function(word) Strings(item).Any(Function(text) text.Contains(word, StringComparison.OrdinalIgnoreCase))),
                              Same(item("qsid"), quote)) AndAlso
                           options.All(Function(key) item(key) Is Nothing OrElse Same(item(key), args(key)))).ToList()
        If args("scoring") = "d" Then
            selection = selection.OrderByDescending(AddressOf Dated).ToList()
        End If
        If start < 0 OrElse (start > 0 AndAlso start >= selection.Count) Then Return Failure("invalid start: " & start)

        Dim pages As New JsonArray()
        For first As Integer = 0 To selection.Count - 1 Step size
            pages.Add(New JsonObject From {{"start", CStr(first)}, {"label", first \ size + 1}})
        Next
        Dim cursor As New JsonObject From {
            {"estimatedResultCount", selection.Count},
            {"currentPageIndex", start \ size},
            {"pages", pages},
            {"moreResultsUrl", address & "?q=" & Uri.EscapeDataString(q) & "&v=1.0"}}
        Dim results As New JsonArray(selection.Skip(start).Take(size).Select(Function(item) item.DeepClone()).ToArray())

        Return New JsonObject From {
            {"responseData", New JsonObject From {{"results", results}, {"cursor", cursor}}},
            {"responseDetails", Nothing},
            {"responseStatus", 200}}
    End Function

    Private Shared Function Failure(details As String) As JsonObject
        Return New JsonObject From {{"responseData", Nothing}, {"responseDetails", details}, {"responseStatus", 400}}
    End Function

    ''' <summary>
    ''' Every string value in node, however deep.
    ''' </summary>
    Private Shared Iterator Function Strings(node As JsonNode) As IEnumerable(Of String)
        If TypeOf node Is JsonObject Then
            For Each member In node.AsObject()
                For Each value In Strings(member.Value)
                    Yield value
                Next
            Next
        ElseIf TypeOf node Is JsonArray Then
            For Each element In node.AsArray()
                For Each value In Strings(element)
                    Yield value
                Next
            Next
        ElseIf node IsNot Nothing AndAlso node.GetValueKind() = JsonValueKind.String Then
            Yield node.GetValue(Of String)()
        End If
    End Function

    ''' <summary>
    ''' Whether the value of node, as text, is value, ignoring case.
    ''' </summary>
    Private Shared Function Same(node As JsonNode, value As String) As Boolean
        Dim text As String = If(node Is Nothing, Nothing, If(node.GetValueKind() = JsonValueKind.String, node.GetValue(Of String)(), node.ToJsonString()))
        Return String.Equals(text, value, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The date of item, or the earliest date when it has none.
    ''' </summary>
    Private Shared Function Dated(item As JsonNode) As DateTimeOffset
        Dim value As DateTimeOffset = DateTimeOffset.MinValue
        Dim key As String = DateKeys.FirstOrDefault(Function(name) item(name) IsNot Nothing)
        If key IsNot Nothing Then
            DateTimeOffset.TryParse(item(key).GetValue(Of String)(), CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal, value)
        End If
        Return value
    End Function
#End Region
End Class
