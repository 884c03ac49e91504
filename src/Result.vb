' Gives the fields of a single search hit for web, video and patent results, each filled by data
' contract serialization. Each DataMember Name is the exact key read from the input. Renaming a
' property is harmless, but changing its Name breaks the mapping. Setters are private, so callers
' get read-only objects. Several keys recur across the three classes, yet each class declares its
' own members. A change to a shared key must therefore be repeated in every class that reads it.
Imports System.Runtime.Serialization

<DataContract()>
Public Class WebResult : Inherits Result

    ''' <summary>
    ''' The serializer writes these backing fields through the private setters. A member missing
    ''' from the input leaves its String field Nothing rather than an empty string.
    ''' </summary>
    Private _UnescapedUrl As String
    Private _Url As String
    Private _VisibleUrl As String
    Private _Title As String
    Private _TitleNoFormatting As String
    Private _Content As String
    Private _CacheUrl As String

    <DataMember(Name:="unescapedUrl")>
    Public Property UnescapedUrl As String
        Get
            Return _UnescapedUrl
        End Get
        Private Set(value As String)
            _UnescapedUrl = value
        End Set
    End Property
    ''' <summary>
    ''' Read separately from unescapedUrl. Both strings are stored as received, and no code here
    ''' converts between them or checks that they match.
    ''' </summary>
    <DataMember(Name:="url")>
    Public Property Url As String
        Get
            Return _Url
        End Get
        Private Set(value As String)
            _Url = value
        End Set
    End Property
    <DataMember(Name:="visibleUrl")>
    Public Property VisibleUrl As String
        Get
            Return _VisibleUrl
        End Get
        Private Set(value As String)
            _VisibleUrl = value
        End Set
    End Property
    <DataMember(Name:="title")>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Private Set(value As String)
            _Title = value
        End Set
    End Property
    ''' <summary>
    ''' title and titleNoFormatting are independent members, and nothing here derives one from the
    ''' other.
    ''' </summary>
    <DataMember(Name:="titleNoFormatting")>
    Public Property TitleNoFormatting As String
        Get
            Return _TitleNoFormatting
        End Get
        Private Set(value As String)
            _TitleNoFormatting = value
        End Set
    End Property
    <DataMember(Name:="content")>
    Public Property Content As String
        Get
            Return _Content
        End Get
        Private Set(value As String)
            _Content = value
        End Set
    End Property
    ''' <summary>
    ''' Often absent in replies. It then stays Nothing, so guard against that before building a link
    ''' from it.
    ''' </summary>
    <DataMember(Name:="cacheUrl")>
    Public Property CacheUrl As String
        Get
            Return _CacheUrl
        End Get
        Private Set(value As String)
            _CacheUrl = value
        End Set
    End Property

End Class

''' <summary>
''' The numeric members are value types. A missing duration, tbWidth, tbHeight or viewCount reads as
''' 0, and a missing rating reads as 0.0. Callers cannot tell either case apart from a real zero.
''' </summary>
<DataContract()>
Public Class VideoResult : Inherits Result

    Private _Title As String
    Private _TitleNoFormatting As String
    Private _Content As String
    Private _Url As String
    Private _Published As String
    Private _Publisher As String
    Private _Duration As Integer
    Private _ThumbnailWidth As Integer
    Private _ThumbnailHeight As Integer
    Private _ThumbnailUrl As String
    Private _PlayUrl As String
    Private _Author As String
    Private _ViewCount As Integer
    Private _Rating As Double

    <DataMember(Name:="title")>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Private Set(value As String)
            _Title = value
        End Set
    End Property
    <DataMember(Name:="titleNoFormatting")>
    Public Property TitleNoFormatting As String
        Get
            Return _TitleNoFormatting
        End Get
        Private Set(value As String)
            _TitleNoFormatting = value
        End Set
    End Property
    <DataMember(Name:="content")>
    Public Property Content As String
        Get
            Return _Content
        End Get
        Private Set(value As String)
            _Content = value
        End Set
    End Property
    <DataMember(Name:="url")>
    Public Property Url As String
        Get
            Return _Url
        End Get
        Private Set(value As String)
            _Url = value
        End Set
    End Property
    ''' <summary>
    ''' Kept as the raw string with no date parsing here, so any format differences only surface
    ''' where callers parse it.
    ''' </summary>
    <DataMember(Name:="published")>
    Public Property Published As String
        Get
            Return _Published
        End Get
        Private Set(value As String)
            _Published = value
        End Set
    End Property
    <DataMember(Name:="publisher")>
    Public Property Publisher As String
        Get
            Return _Publisher
        End Get
        Private Set(value As String)
            _Publisher = value
        End Set
    End Property
    <DataMember(Name:="duration")>
    Public Property Duration As Integer
        Get
            Return _Duration
        End Get
        Private Set(value As Integer)
            _Duration = value
        End Set
    End Property
    ''' <summary>
    ''' The short wire keys tbWidth, tbHeight and tbUrl map to longer property names. PatentResult
    ''' reads the same tbUrl key.
    ''' </summary>
    <DataMember(Name:="tbWidth")>
    Public Property ThumbnailWidth As Integer
        Get
            Return _ThumbnailWidth
        End Get
        Private Set(value As Integer)
            _ThumbnailWidth = value
        End Set
    End Property
    <DataMember(Name:="tbHeight")>
    Public Property ThumbnailHeight As Integer
        Get
            Return _ThumbnailHeight
        End Get
        Private Set(value As Integer)
            _ThumbnailHeight = value
        End Set
    End Property
    <DataMember(Name:="tbUrl")>
    Public Property ThumbnailUrl As String
        Get
            Return _ThumbnailUrl
        End Get
        Private Set(value As String)
            _ThumbnailUrl = value
        End Set
    End Property
    <DataMember(Name:="playUrl")>
    Public Property PlayUrl As String
        Get
            Return _PlayUrl
        End Get
        Private Set(value As String)
            _PlayUrl = value
        End Set
    End Property
    <DataMember(Name:="author")>
    Public Property Author As String
        Get
            Return _Author
        End Get
        Private Set(value As String)
            _Author = value
        End Set
    End Property
    ''' <summary>
    ''' Held in an Integer, so an incoming count above 2,147,483,647 cannot be stored and makes
    ''' deserialization fail instead of wrapping.
    ''' </summary>
    <DataMember(Name:="viewCount")>
    Public Property ViewCount As Integer
        Get
            Return _ViewCount
        End Get
        Private Set(value As Integer)
            _ViewCount = value
        End Set
    End Property
    ''' <summary>
    ''' Double accepts both whole and fractional numbers from the input, for example 4 or 4.5,
    ''' without loss for typical values.
    ''' </summary>
    <DataMember(Name:="rating")>
    Public Property Rating As Double
        Get
            Return _Rating
        End Get
        Private Set(value As Double)
            _Rating = value
        End Set
    End Property

End Class

''' <summary>
''' Reads title, titleNoFormatting, content, unescapedUrl, url and tbUrl under the same keys as the
''' other result classes. It adds four patent-specific members, all held as strings.
''' </summary>
<DataContract()>
Public Class PatentResult : Inherits Result

    Private _Title As String
    Private _TitleNoFormatting As String
    Private _Content As String
    Private _UnescapedUrl As String
    Private _Url As String
    Private _ApplicationDate As String
    Private _PatentNumber As String
    Private _PatentStatus As String
    Private _Assignee As String
    Private _ThumbnailUrl As String

    <DataMember(Name:="title")>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Private Set(value As String)
            _Title = value
        End Set
    End Property
    <DataMember(Name:="titleNoFormatting")>
    Public Property TitleNoFormatting As String
        Get
            Return _TitleNoFormatting
        End Get
        Private Set(value As String)
            _TitleNoFormatting = value
        End Set
    End Property
    <DataMember(Name:="content")>
    Public Property Content As String
        Get
            Return _Content
        End Get
        Private Set(value As String)
            _Content = value
        End Set
    End Property
    <DataMember(Name:="unescapedUrl")>
    Public Property UnescapedUrl As String
        Get
            Return _UnescapedUrl
        End Get
        Private Set(value As String)
            _UnescapedUrl = value
        End Set
    End Property
    <DataMember(Name:="url")>
    Public Property Url As String
        Get
            Return _Url
        End Get
        Private Set(value As String)
            _Url = value
        End Set
    End Property
    ''' <summary>
    ''' Held as text like Published on VideoResult, so no date format is enforced when reading.
    ''' </summary>
    <DataMember(Name:="applicationDate")>
    Public Property ApplicationDate As String
        Get
            Return _ApplicationDate
        End Get
        Private Set(value As String)
            _ApplicationDate = value
        End Set
    End Property
    ''' <summary>
    ''' A String rather than a number, so leading zeros, letters or separators in the value are
    ''' preserved exactly as received.
    ''' </summary>
    <DataMember(Name:="patentNumber")>
    Public Property PatentNumber As String
        Get
            Return _PatentNumber
        End Get
        Private Set(value As String)
            _PatentNumber = value
        End Set
    End Property
    <DataMember(Name:="patentStatus")>
    Public Property PatentStatus As String
        Get
            Return _PatentStatus
        End Get
        Private Set(value As String)
            _PatentStatus = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing when the reply has no assignee member.
    ''' </summary>
    <DataMember(Name:="assignee")>
    Public Property Assignee As String
        Get
            Return _Assignee
        End Get
        Private Set(value As String)
            _Assignee = value
        End Set
    End Property
    ''' <summary>
    ''' Same tbUrl key as VideoResult.ThumbnailUrl, but this class has no matching width or height
    ''' members.
    ''' </summary>
    <DataMember(Name:="tbUrl")>
    Public Property ThumbnailUrl As String
        Get
            Return _ThumbnailUrl
        End Get
        Private Set(value As String)
            _ThumbnailUrl = value
        End Set
    End Property

End Class
