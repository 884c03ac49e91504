' Describes the JSON contract of an image search reply. ImageResponse exposes ImageData from
' "responseData", ImageData holds a list of ImageResult built from "results", and each ImageResult
' takes its dimensions, URLs and text straight from matching keys. Because every setter is
' private, these objects are filled only by DataContractJsonSerializer and are read-only
' afterwards.
Imports System.Runtime.Serialization

<DataContract()> Public Class ImageData
    Inherits Data

    ''' <summary>
    ''' Results stays Nothing if "results" is absent, while an empty JSON array gives a list with
    ''' Count 0, so check both before indexing.
    ''' </summary>
    Private _Results As List(Of ImageResult)

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="results")> Public Property Results() As List(Of ImageResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of ImageResult))
            _Results = value
        End Set
    End Property
End Class

<DataContract()> Public Class ImageResponse
    Inherits Response

    ''' <summary>
    ''' Data is filled from "responseData", and Status and Details come from the Response base class
    ''' in the same JSON object.
    ''' </summary>
    Private _Data As ImageData

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="responseData")> Public Property Data() As ImageData
        Get
            Return _Data
        End Get
        Private Set(value As ImageData)
            _Data = value
        End Set
    End Property
End Class

<DataContract()> Public Class ImageResult
    Inherits Result

    ''' <summary>
    ''' These fields are written only by the private setters below, which the serializer calls as it
    ''' reads each matching key.
    ''' </summary>
    Private _Title As String
    Private _TitleNoFormatting As String
    Private _UnescapedUrl As String
    Private _Url As String
    Private _VisibleUrl As String
    Private _OriginalContextUrl As String
    ''' <summary>
    ''' Width, Height and the thumbnail sizes are plain Integers, so a key missing from the reply
    ''' reads as 0. An aspect-ratio calculation such as Width / Height must therefore guard against
    ''' a zero height.
    ''' </summary>
    Private _Width As Integer
    Private _Height As Integer
    Private _ThumbnailWidth As Integer
    Private _ThumbnailHeight As Integer
    Private _ThumbnailUrl As String
    Private _Content As String
    Private _ContentNoFormatting As String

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

    <DataMember(Name:="visibleUrl")> Public Property VisibleUrl() As String
        Get
            Return _VisibleUrl
        End Get
        Private Set(value As String)
            _VisibleUrl = value
        End Set
    End Property

    <DataMember(Name:="originalContextUrl")> Public Property OriginalContextUrl() As String
        Get
            Return _OriginalContextUrl
        End Get
        Private Set(value As String)
            _OriginalContextUrl = value
        End Set
    End Property

    <DataMember(Name:="width")> Public Property Width() As Integer
        Get
            Return _Width
        End Get
        Private Set(value As Integer)
            _Width = value
        End Set
    End Property

    <DataMember(Name:="height")> Public Property Height() As Integer
        Get
            Return _Height
        End Get
        Private Set(value As Integer)
            _Height = value
        End Set
    End Property

    ''' <summary>
    ''' The JSON keys for the thumbnail members are abbreviated ("tbWidth", "tbHeight", "tbUrl") and
    ''' differ from the property names. Renaming a property is harmless, but editing its Name string
    ''' breaks the mapping and leaves the value at its default.
    ''' </summary>
    <DataMember(Name:="tbWidth")> Public Property ThumbnailWidth() As Integer
        Get
            Return _ThumbnailWidth
        End Get
        Private Set(value As Integer)
            _ThumbnailWidth = value
        End Set
    End Property

    <DataMember(Name:="tbHeight")> Public Property ThumbnailHeight() As Integer
        Get
            Return _ThumbnailHeight
        End Get
        Private Set(value As Integer)
            _ThumbnailHeight = value
        End Set
    End Property

    <DataMember(Name:="tbUrl")> Public Property ThumbnailUrl() As String
        Get
            Return _ThumbnailUrl
        End Get
        Private Set(value As String)
            _ThumbnailUrl = value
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

    ''' <summary>
    ''' Content and ContentNoFormatting come from separate keys, and this class does not strip
    ''' formatting from either.
    ''' </summary>
    <DataMember(Name:="contentNoFormatting")> Public Property ContentNoFormatting() As String
        Get
            Return _ContentNoFormatting
        End Get
        Private Set(value As String)
            _ContentNoFormatting = value
        End Set
    End Property
End Class
