' Declares the data-contract shapes that DataContractJsonSerializer fills from a blog search
' reply. A BlogResponse holds a BlogData under "responseData", and the "results" array in that
' BlogData becomes a list of BlogResult items. Each DataMember Name must equal its JSON key
' exactly, but property names can change freely. Private setters keep the objects read-only to
' callers, while the serializer still assigns them.
Imports System.Runtime.Serialization

''' <summary>
''' Results of a blog reply; Nothing when the reply has no results array.
''' </summary>
<DataContract()> Public Class BlogData
    Inherits Data

    ''' <summary>
    ''' The getter returns this list instance itself, so a caller that adds or removes items changes
    ''' the response object it came from.
    ''' </summary>
    Private _Results As List(Of BlogResult)

    ''' <summary>
    ''' DataContractJsonSerializer does not run this constructor when it builds objects, so setup
    ''' placed here or in field initializers would be skipped during deserialization.
    ''' </summary>
    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="results")> Public Property Results() As List(Of BlogResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of BlogResult))
            _Results = value
        End Set
    End Property
End Class

''' <summary>
''' Blog reply; ParseJSON selects this type for SearchType.Blog.
''' </summary>
<DataContract()> Public Class BlogResponse
    Inherits Response

    Private _Data As BlogData

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="responseData")> Public Property Data() As BlogData
        Get
            Return _Data
        End Get
        Private Set(value As BlogData)
            _Data = value
        End Set
    End Property
End Class

''' <summary>
''' One blog item.
''' </summary>
<DataContract()> Public Class BlogResult
    Inherits Result

    Private _Title As String
    Private _TitleNoFormatting As String
    Private _PostUrl As String
    Private _Content As String
    Private _Author As String
    Private _BlogUrl As String
    ''' <summary>
    ''' PublishedDate keeps the raw JSON string and is not parsed as a date here, so callers must
    ''' parse it and must handle Nothing when the key is missing.
    ''' </summary>
    Private _PublishedDate As String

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

    <DataMember(Name:="postUrl")> Public Property PostUrl() As String
        Get
            Return _PostUrl
        End Get
        Private Set(value As String)
            _PostUrl = value
        End Set
    End Property

    <DataMember(Name:="content")> Public Property Content() As String
        Get
            Return _Content
        End Get
        Private Set(value As String)
            _Content = value
        End Set
    End Property

    <DataMember(Name:="author")> Public Property Author() As String
        Get
            Return _Author
        End Get
        Private Set(value As String)
            _Author = value
        End Set
    End Property

    <DataMember(Name:="blogUrl")> Public Property BlogUrl() As String
        Get
            Return _BlogUrl
        End Get
        Private Set(value As String)
            _BlogUrl = value
        End Set
    End Property

    <DataMember(Name:="publishedDate")> Public Property PublishedDate() As String
        Get
            Return _PublishedDate
        End Get
        Private Set(value As String)
            _PublishedDate = value
        End Set
    End Property
End Class
