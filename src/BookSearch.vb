Public Class BookSearch
    Inherits Search

    ''' <summary>
    ''' Only searchs fully accessible books. Default is false
    ''' </summary>
    Public Property OnlyFullBooks As Boolean = False

    ''' <summary>
    ''' Limits searched books to the given library (i.e. "harvard")
    ''' </summary>
    Public Property Library As String

    ''' <summary>
    ''' Searches for Books
    ''' </summary>
    Public Overloads Function Execute() As BookResponse
        Dim additional_query As New System.Text.StringBuilder
        If Me.OnlyFullBooks Then
            ' Convert.ToInt32(True) is 1 (CInt(True) would be -1), so this sends "&as_brr=1"; when
            ' false the parameter is left off.
            additional_query.Append("&as_brr=" & Uri.EscapeDataString(CStr(Convert.ToInt32(Me.OnlyFullBooks))))
        End If
        If Not String.IsNullOrEmpty(Me.Library) Then
            ' Lowercased before escaping, so "Harvard" is sent as "&as_list=harvard".
            additional_query.Append("&as_list=" & Uri.EscapeDataString(Me.Library.ToLower))
        End If
        Return Execute(SearchType.Book, additional_query.ToString, True)
    End Function

    Public Overloads Function Execute(ByVal searchQuery As String) As BookResponse
        ' The query stays set on the instance for later calls without an argument.
        Me.Query = searchQuery
        Return Execute()
    End Function
End Class
