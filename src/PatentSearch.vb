Public Class PatentSearch
    Inherits Search

    ''' <summary>
    ''' Only search for patents that have been issued
    ''' </summary>
    Public Property OnlyIssuedPatents As Boolean

    ''' <summary>
    ''' Only search for patents that have been filed
    ''' </summary>
    Public Property OnlyFiledPatents As Boolean

    ''' <summary>
    ''' r=Relevancy, d=Date
    ''' </summary>
    Public Property Scoring As String


    ''' <summary>
    ''' Searchs for patents
    ''' </summary>
    Public Overloads Function Execute() As PatentResponse
        Dim additional_query As New System.Text.StringBuilder
        ' Convert.ToInt32(True) is 1 (CInt(True) would be -1), so a set flag sends "1"; a false
        ' flag sends nothing.
        If Me.OnlyIssuedPatents Then
            additional_query.Append("&as_psrg=" & Uri.EscapeDataString(CStr(Convert.ToInt32(Me.OnlyIssuedPatents))))
        End If
        ' Independent of the issued flag; both parameters are sent when both are True.
        If Me.OnlyFiledPatents Then
            additional_query.Append("&as_psra=" & Uri.EscapeDataString(CStr(Convert.ToInt32(Me.OnlyFiledPatents))))
        End If
        If Not String.IsNullOrEmpty(Me.Scoring) Then
            ' Lowercased, so "D" goes out as "&scoring=d".
            additional_query.Append("&scoring=" & Uri.EscapeDataString(Me.Scoring.ToLower))
        End If
        Return Execute(SearchType.Patent, additional_query.ToString, True)
    End Function

    Public Overloads Function Execute(ByVal searchQuery As String) As PatentResponse
        ' The query stays set on the instance for later calls without an argument.
        Me.Query = searchQuery
        Return Execute()
    End Function
End Class
