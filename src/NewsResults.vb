' Gives the typed form of a news search reply. NewsResponse wraps NewsData from "responseData",
' and NewsData turns the "results" array into NewsResult items. NewsResult reads only five keys
' itself, and Html and GsearchResultClass come from the Result base. Any other keys in a result
' object are kept in the inherited ExtensionData instead of failing deserialization.
Imports System.Runtime.Serialization

<DataContract()> Public Class NewsData
    Inherits Data

    ''' <summary>
    ''' Results is Nothing if the reply has no "results" key, while an empty array yields an empty
    ''' list.
    ''' </summary>
    Private _Results As List(Of NewsResult)

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="results")> Public Property Results() As List(Of NewsResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of NewsResult))
            _Results = value
        End Set
    End Property
End Class

<DataContract()> Public Class NewsResponse
    Inherits Response

    Private _Data As NewsData

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="responseData")> Public Property Data() As NewsData
        Get
            Return _Data
        End Get
        Private Set(value As NewsData)
            _Data = value
        End Set
    End Property
End Class

<DataContract()> Public Class NewsResult
    Inherits Result

    ''' <summary>
    ''' Both URL forms are stored as received, and neither is derived from the other.
    ''' </summary>
    Private _UnescapedUrl As String
    Private _Url As String
    Private _Author As String
    Private _Content As String
    ''' <summary>
    ''' Publisher and Author are plain strings, and each may be Nothing when the reply omits it.
    ''' </summary>
    Private _Publisher As String

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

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

    <DataMember(Name:="author")> Public Property Author() As String
        Get
            Return _Author
        End Get
        Private Set(value As String)
            _Author = value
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

    <DataMember(Name:="publisher")> Public Property Publisher() As String
        Get
            Return _Publisher
        End Get
        Private Set(value As String)
            _Publisher = value
        End Set
    End Property
End Class
