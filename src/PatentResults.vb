' Holds the shape of a patent search reply. PatentResponse reads PatentData from "responseData",
' and PatentData reads its "results" array as a list of PatentResult. The cursor and the status
' are inherited from Data and Response.
Imports System.Runtime.Serialization

<DataContract()> Public Class PatentData
    Inherits Data

    Private _Results As List(Of PatentResult)

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="results")> Public Property Results() As List(Of PatentResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of PatentResult))
            _Results = value
        End Set
    End Property
End Class

<DataContract()> Public Class PatentResponse
    Inherits Response

    ''' <summary>
    ''' Data is Nothing when "responseData" is null.
    ''' </summary>
    Private _Data As PatentData

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="responseData")> Public Property Data() As PatentData
        Get
            Return _Data
        End Get
        Private Set(value As PatentData)
            _Data = value
        End Set
    End Property
End Class
