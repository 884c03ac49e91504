' Declares the pieces shared by every search reply. Response and Result are MustInherit bases that
' the per-kind classes extend, Cursor and Page describe paging, and PhoneNumber appears inside
' local results. Each class implements IExtensibleDataObject, so JSON keys without a matching
' DataMember are kept in ExtensionData instead of being dropped. Those keys are written back if
' the object is serialized again.
Imports System.Runtime.Serialization

<DataContract()> Public Class Cursor
    Implements IExtensibleDataObject

    ''' <summary>
    ''' Pages holds one Page per entry in "pages" and is Nothing when that key is absent.
    ''' </summary>
    Private _Pages As List(Of Page)
    Private _EstimatedResultCount As Integer
    Private _CurrentPageIndex As Integer
    Private _MoreResultsUrl As String

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="pages")> Public Property Pages() As List(Of Page)
        Get
            Return _Pages
        End Get
        Private Set(value As List(Of Page))
            _Pages = value
        End Set
    End Property

    ''' <summary>
    ''' EstimatedResultCount is an estimate supplied by the reply, not a count of Pages or of the
    ''' results held locally, and it is 0 when missing.
    ''' </summary>
    <DataMember(Name:="estimatedResultCount")> Public Property EstimatedResultCount() As Integer
        Get
            Return _EstimatedResultCount
        End Get
        Private Set(value As Integer)
            _EstimatedResultCount = value
        End Set
    End Property

    <DataMember(Name:="currentPageIndex")> Public Property CurrentPageIndex() As Integer
        Get
            Return _CurrentPageIndex
        End Get
        Private Set(value As Integer)
            _CurrentPageIndex = value
        End Set
    End Property

    <DataMember(Name:="moreResultsUrl")> Public Property MoreResultsUrl() As String
        Get
            Return _MoreResultsUrl
        End Get
        Private Set(value As String)
            _MoreResultsUrl = value
        End Set
    End Property

    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
End Class

<DataContract()> Public Class Page
    Implements IExtensibleDataObject

    Private _Start As String
    Private _Label As String

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    ''' <summary>
    ''' Start is a string while Search.StartIndex is an Integer. Moving to another page therefore
    ''' means parsing Page.Start, for example Integer.Parse("8") = 8, and assigning the result to
    ''' StartIndex before executing again.
    ''' </summary>
    <DataMember(Name:="start")> Public Property Start() As String
        Get
            Return _Start
        End Get
        Private Set(value As String)
            _Start = value
        End Set
    End Property

    <DataMember(Name:="label")> Public Property Label() As String
        Get
            Return _Label
        End Get
        Private Set(value As String)
            _Label = value
        End Set
    End Property

    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
End Class

<DataContract()> Public Class PhoneNumber
    Implements IExtensibleDataObject

    Private _Type As String
    Private _Number As String

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    ''' <summary>
    ''' Brackets are needed because Type is a reserved word in Visual Basic, and the JSON key
    ''' remains "type".
    ''' </summary>
    <DataMember(Name:="type")> Public Property [Type]() As String
        Get
            Return _Type
        End Get
        Private Set(value As String)
            _Type = value
        End Set
    End Property

    <DataMember(Name:="number")> Public Property Number() As String
        Get
            Return _Number
        End Get
        Private Set(value As String)
            _Number = value
        End Set
    End Property

    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
End Class

''' <summary>
''' Response is MustInherit, so ParseJSON always deserializes a concrete per-kind subclass and
''' returns it typed as Response. The base contributes the status and details shared by all kinds.
''' </summary>
<DataContract()> Public MustInherit Class Response
    Implements IExtensibleDataObject

    Private _Details As String
    Private _Status As Integer

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    ''' <summary>
    ''' Search.Execute uses this text as the ArgumentException message whenever Status is not 200,
    ''' and it is Nothing when the reply omits it.
    ''' </summary>
    <DataMember(Name:="responseDetails")> Public Property Details() As String
        Get
            Return _Details
        End Get
        Private Set(value As String)
            _Details = value
        End Set
    End Property

    ''' <summary>
    ''' Status is compared with 200 in Search.Execute. A missing key leaves 0, which Execute treats
    ''' as a failure.
    ''' </summary>
    <DataMember(Name:="responseStatus")> Public Property Status() As Integer
        Get
            Return _Status
        End Get
        Private Set(value As Integer)
            _Status = value
        End Set
    End Property

    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
End Class

<DataContract()> Public MustInherit Class Result
    Implements IExtensibleDataObject

    Private _GsearchResultClass As String
    Private _Html As String

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    ''' <summary>
    ''' The key starts with an uppercase letter, and matching is exact, so the Name must keep that
    ''' casing.
    ''' </summary>
    <DataMember(Name:="GsearchResultClass")> Public Property GsearchResultClass() As String
        Get
            Return _GsearchResultClass
        End Get
        Private Set(value As String)
            _GsearchResultClass = value
        End Set
    End Property

    <DataMember(Name:="html")> Public Property Html() As String
        Get
            Return _Html
        End Get
        Private Set(value As String)
            _Html = value
        End Set
    End Property

    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
End Class
