' Builds the parameters specific to web search and runs it through the base Execute, returning the
' reply as WebResponse.
Imports System.Text

Public Class WebSearch
    Inherits Search

#Region " Query parameters "
    Property CustomSearchEngineId As String
    Property CustomSearchEngineUrl As String
    Property Safe As String
    Property Language As String
    Property DuplicateContentFilter As Boolean
    Property Country As String
#End Region

#Region " Constructors "
    ''' <summary>
    ''' These defaults equal the values Execute leaves out, so a new instance adds neither filter
    ''' nor gl.
    ''' </summary>
    Public Sub New()
        DuplicateContentFilter = True
        Country = "us"
    End Sub
#End Region

#Region " Public methods "
    Public Overloads Function Execute() As WebResponse
        'Create extended url for this search
        Dim q As New StringBuilder

        If Not String.IsNullOrEmpty(CustomSearchEngineId) Then
            q.Append("&cx=" & Uri.EscapeDataString(CustomSearchEngineId))
        End If

        If Not String.IsNullOrEmpty(CustomSearchEngineUrl) Then
            q.Append("&cref=" & Uri.EscapeDataString(CustomSearchEngineUrl))
        End If

        ' Safe is sent lowercased unless it is empty or "moderate" in any casing, so "Active"
        ' becomes "&safe=active".
        If Not String.IsNullOrEmpty(Safe) AndAlso Not String.Equals(Safe.ToLower, "moderate") Then
            q.Append("&safe=" & Uri.EscapeDataString(Me.Safe.ToLower))
        End If

        If Not String.IsNullOrEmpty(Language) Then
            q.Append("&lr=" & Uri.EscapeDataString(Me.Language.ToLower))
        End If

        If Not DuplicateContentFilter Then
            ' This line runs only when the filter is off, and CInt(False) is 0, so it always
            ' appends "&filter=0".
            q.Append("&filter=" & Uri.EscapeDataString(CStr(CInt(Me.DuplicateContentFilter))))
        End If

        ' Country "GB" becomes "&gl=gb", and "us" in any casing is omitted.
        If Not String.IsNullOrEmpty(Country) AndAlso Not String.Equals(Country.ToLower(), "us") Then
            q.Append("&gl=" & Uri.EscapeDataString(Country.ToLower()))
        End If

        Return CType(Execute(SearchType.Web, q.ToString(), True), WebResponse)
    End Function
    ''' <summary>
    ''' Overwrites Query on the instance before running, so the value stays set for later calls.
    ''' </summary>
    Public Overloads Function Execute(query As String) As WebResponse
        Me.Query = query
        Return Execute()
    End Function
#End Region
End Class
