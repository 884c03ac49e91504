' Maps a book search reply onto typed objects. BookResponse carries BookData under "responseData",
' and the "results" array in BookData is read element by element into BookResult. Values are
' stored exactly as they arrive in the JSON, and nothing is converted, validated or escaped after
' reading.
Imports System.Runtime.Serialization

<DataContract()> Public Class BookData
    Inherits Data

    Private _Results As List(Of BookResult)

    ''' <summary>
    ''' Left empty because the JSON serializer creates instances without calling constructors, so
    ''' defaults come only from the JSON or from the field types.
    ''' </summary>
    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="results")> Public Property Results() As List(Of BookResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of BookResult))
            _Results = value
        End Set
    End Property
End Class

<DataContract()> Public Class BookResponse
    Inherits Response

    ''' <summary>
    ''' Data is Nothing when the reply's "responseData" is null or absent. Search.Execute still
    ''' returns the response when the status is 200, so callers should test Data before reading
    ''' Results.
    ''' </summary>
    Private _Data As BookData

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="responseData")> Public Property Data() As BookData
        Get
            Return _Data
        End Get
        Private Set(value As BookData)
            _Data = value
        End Set
    End Property
End Class

<DataContract()> Public Class BookResult
    Inherits Result

    Private _Title As String
    Private _TitleNoFormatting As String
    Private _UnescapedUrl As String
    Private _Url As String
    Private _Authors As String
    Private _BookId As String
    Private _PublishedYear As String
    ''' <summary>
    ''' PageCount is the only numeric member here. A missing "pageCount" key leaves 0, which cannot
    ''' be told apart from a reported count of zero.
    ''' </summary>
    Private _PageCount As Integer
    Private _ThumbnailHtml As String

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="title")> Public Property Title() As String
        Get
            Return _Title
        End Get
        Private Set(value As String)
            _Title = value
        End Set
    End Property

    <DataMember(Name:="titleNoFormatting")> Public Property TitleNoFormatting() As String
        Get
            Return _TitleNoFormatting
        End Get
        Private Set(value As String)
            _TitleNoFormatting = value
        End Set
    End Property

    ''' <summary>
    ''' UnescapedUrl and Url are read from two separate keys, and neither is derived from the other,
    ''' so this class does no escaping or unescaping of its own.
    ''' </summary>
    <DataMember(Name:="unescapedUrl")> Public Property UnescapedUrl() As String
        Get
            Return _UnescapedUrl
        End Get
        Private Set(value As String)
            _UnescapedUrl = value
        End Set
    End Property

    <DataMember(Name:="url")> Public Property Url() As String
        Get
            Return _Url
        End Get
        Private Set(value As String)
            _Url = value
        End Set
    End Property

    <DataMember(Name:="authors")> Public Property Authors() As String
        Get
            Return _Authors
        End Get
        Private Set(value As String)
            _Authors = value
        End Set
    End Property

    <DataMember(Name:="bookId")> Public Property BookId() As String
        Get
            Return _BookId
        End Get
        Private Set(value As String)
            _BookId = value
        End Set
    End Property

    ''' <summary>
    ''' PublishedYear stays a string as sent, so convert it where it is used.
    ''' </summary>
    <DataMember(Name:="publishedYear")> Public Property PublishedYear() As String
        Get
            Return _PublishedYear
        End Get
        Private Set(value As String)
            _PublishedYear = value
        End Set
    End Property

    <DataMember(Name:="pageCount")> Public Property PageCount() As Integer
        Get
            Return _PageCount
        End Get
        Private Set(value As Integer)
            _PageCount = value
        End Set
    End Property

    <DataMember(Name:="thumbnailHtml")> Public Property ThumbnailHtml() As String
        Get
            Return _ThumbnailHtml
        End Get
        Private Set(value As String)
            _ThumbnailHtml = value
        End Set
    End Property
End Class
