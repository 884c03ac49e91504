' Maps a serialized search reply onto typed objects through data contract serialization.
' WebResponse and VideoResponse each read the payload from the responseData key into a WebData or
' VideoData object. That object then reads the results key into a typed list. The response class
' the caller deserializes into decides which result type every list item becomes. The setters are
' private, so values come only from the serializer or from code inside each class.
Imports System.Runtime.Serialization

<DataContract()>
Public Class WebResponse : Inherits Response

    Private _Data As WebData

    <DataMember(Name:="responseData")>
    Public Property Data As WebData
        Get
            Return _Data
        End Get
        Private Set(value As WebData)
            _Data = value
        End Set
    End Property

End Class

<DataContract()>
Public Class VideoResponse : Inherits Response

    Private _Data As VideoData

    <DataMember(Name:="responseData")>
    Public Property Data As VideoData
        Get
            Return _Data
        End Get
        Private Set(value As VideoData)
            _Data = value
        End Set
    End Property

End Class

<DataContract()>
Public Class WebData : Inherits Data

    ''' <summary>
    ''' Stays Nothing when the input has no results member, because the data contract serializer
    ''' does not run constructors. Check it before iterating.
    ''' </summary>
    Private _Results As List(Of WebResult)

    <DataMember(Name:="results")>
    Public Property Results As List(Of WebResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of WebResult))
            _Results = value
        End Set
    End Property

End Class

<DataContract()>
Public Class VideoData : Inherits Data

    Private _Results As List(Of VideoResult)

    <DataMember(Name:="results")>
    Public Property Results As List(Of VideoResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of VideoResult))
            _Results = value
        End Set
    End Property

End Class
