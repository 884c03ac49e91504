' Runs a search against the configured service. Execute builds the request URL with
' GetSearchServiceUrl, appends a subclass's extra parameters and downloads the reply with
' HttpClient. It then passes the text to ParseJSON, which picks the response class for the search
' kind. The shared properties are instance state read at call time, and a reply whose status is
' not 200 becomes an exception instead of a returned object.
Imports Microsoft.Http
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.IO
Imports System.Linq

Public MustInherit Class Search
#Region " Properties "
    ''' <summary>
    ''' The defaults match the values the URL builder omits, so an untouched instance sends only q
    ''' and v. Query, ResultSetSize and HostLanguage must not be Nothing when a URL is built,
    ''' because they are escaped or lowercased without a null check.
    ''' </summary>
    Property Query As String = String.Empty
    Property Version As String = "1.0"
    Property ResultSetSize As String = "small"
    Property HostLanguage As String = "en"
    Property ApplicationKey As String = String.Empty
    Property StartIndex As Integer = 0
#End Region

#Region " Types "
    Protected Enum SearchType As Integer
        Web
        Local
        Video
        Blog
        News
        Book
        Image
        Patent
    End Enum
#End Region

#Region " Private methods "
    Private Function GetSearchServiceUrl(kind As SearchType) As String
        Dim tail As String

        Select Case kind
            Case SearchType.Web : tail = "web"
            Case SearchType.Local : tail = "local"
            Case SearchType.Video : tail = "video"
            Case SearchType.Blog : tail = "blogs"
            Case SearchType.News : tail = "news"
            Case SearchType.Book : tail = "books"
            Case SearchType.Image : tail = "images"
            Case SearchType.Patent : tail = "patent"
            Case Else : tail = "web"
        End Select

        ' The kind's path segment is appended directly to the ServiceUrl setting with no separator
        ' added, so that setting must end where the segment belongs.
        Dim u As New UriBuilder(My.Settings.ServiceUrl & tail)

        'create query string parameters
        Dim q As New StringBuilder()

        'q (Required)
        q.Append("q=" & Uri.EscapeDataString(Me.Query))

        'v (Required) : Version
        q.Append("&v=" & Uri.EscapeDataString(Me.Version))

        'rsz (Optional) default: small : [small, large] : Results size
        If Not String.Equals(ResultSetSize.ToLower(), "small") Then
            'custom size of results to return, default is small
            q.Append("&rsz=" & Uri.EscapeDataString(Me.ResultSetSize.ToLower()))
        End If

        'hl
        If Not String.Equals(HostLanguage.ToLower(), "en") Then
            'custom host language
            q.Append("&hl=" & Uri.EscapeDataString(Me.HostLanguage.ToLower))
        End If

        'key
        If Not String.IsNullOrEmpty(Me.ApplicationKey) Then
            q.Append("&key=" & Uri.EscapeDataString(ApplicationKey))
        End If

        'start (Optional) default: 0 : Start Index
        If Not StartIndex = 0 Then
            ' For example, Query "cats" and StartIndex 8 with all other defaults give
            ' "q=cats&v=1.0&start=8".
            q.Append("&start=" & Uri.EscapeDataString(CStr(StartIndex)))
        End If

        u.Query = q.ToString()
        Return u.Uri.ToString()
    End Function
    Private Function ParseJSON(input As String, kind As SearchType) As Response
        Dim serializer As DataContractJsonSerializer

        Select Case kind
            Case SearchType.Web : serializer = New DataContractJsonSerializer(GetType(WebResponse))
            Case SearchType.Local : serializer = New DataContractJsonSerializer(GetType(LocalResponse))
            Case SearchType.Video : serializer = New DataContractJsonSerializer(GetType(VideoResponse))
            Case SearchType.Blog : serializer = New DataContractJsonSerializer(GetType(BlogResponse))
            Case SearchType.News : serializer = New DataContractJsonSerializer(GetType(NewsResponse))
            Case SearchType.Book : serializer = New DataContractJsonSerializer(GetType(BookResponse))
            Case SearchType.Image : serializer = New DataContractJsonSerializer(GetType(ImageResponse))
            Case SearchType.Patent : serializer = New DataContractJsonSerializer(GetType(PatentResponse))
            Case Else : serializer = New DataContractJsonSerializer(GetType(WebResponse))
        End Select

        ' The reply is encoded as UTF-16 here, and the JSON reader detects that encoding from the
        ' bytes.
        Using ms As New MemoryStream(Encoding.Unicode.GetBytes(input))
            Return CType(serializer.ReadObject(ms), Response)
        End Using
    End Function
#End Region

#Region " Protected methods "
    Protected Function Execute(searchType As SearchType, queryString As String, queryRequired As Boolean) As Response
        ' Returns Nothing before any network call when a query is required but empty, so callers
        ' must test the result for Nothing.
        If queryRequired AndAlso String.IsNullOrEmpty(Me.Query) Then
            Return Nothing
        End If

        Dim rsp As String = String.Empty
        Using client As New HttpClient
            ' The subclass's queryString begins with "&", so it joins the base parameters
            ' directly. The client is disposed once the body has been read as a string.
            rsp = client.Get(New Uri(GetSearchServiceUrl(searchType) & queryString)).Content.ReadAsString()
        End Using

        Dim searchResponse As Response = ParseJSON(rsp, searchType)

        ' Only 200 counts as success, and any other status, including 0 from a reply without one,
        ' throws. A caller therefore gets either a parsed response or an exception.
        If searchResponse.Status = 200 Then
            Return searchResponse
        Else
            Throw New ArgumentException(searchResponse.Details)
        End If
    End Function
#End Region
End Class
