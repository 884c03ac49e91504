' Provides the Data base that every per-kind payload extends for its optional paging cursor. It
' also provides VideoSearch, which adds an optional scoring parameter to a video search and
' returns the reply as VideoResponse.
Imports System.Runtime.Serialization

<DataContract()> Public MustInherit Class Data
    Implements IExtensibleDataObject

    Private _Cursor As Cursor

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="cursor", IsRequired:=False)> Public Property Cursor() As Cursor
        Get
            Return _Cursor
        End Get
        Private Set(value As Cursor)
            _Cursor = value
        End Set
    End Property
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
End Class

Public Class VideoSearch
    Inherits Search

    Property Scoring As String

    Public Overloads Function Execute() As VideoResponse
        'Create extended url for this search
        Dim q As New Text.StringBuilder

        ' An empty or Nothing Scoring adds no parameter. Otherwise the value is lowercased, so
        ' "Date" is sent as "&scoring=date".
        If Not String.IsNullOrEmpty(Scoring) Then
            q.Append("&scoring=" & Uri.EscapeDataString(Scoring.ToLower()))
        End If

        Return CType(Execute(SearchType.Video, q.ToString(), True), VideoResponse)
    End Function
    ''' <summary>
    ''' Stores the query on the instance, so later calls to Execute() reuse it.
    ''' </summary>
    Public Overloads Function Execute(query As String) As VideoResponse
        Me.Query = query
        Return Execute()
    End Function
End Class
