Public Class LocalSearch
    Inherits Search

    ''' <summary>
    ''' the latitude,longitude to center the search on
    ''' </summary>
    Public Property CenterPoint As String

    ''' <summary>
    ''' the two latitude,longitude pairs representing the region to search
    ''' </summary>
    Public Property BoundingBox As String

    ''' <summary>
    ''' whether to include results that are not tied to a physical location
    ''' </summary>
    Public Property ListingType As String = "localonly"

    ''' <summary>
    ''' Searches for local content
    ''' </summary>
    Public Overloads Function Execute() As LocalResponse
        Dim additional_query As New System.Text.StringBuilder
        ' Coordinates are escaped but keep their case; "40.7,-74.0" is sent as
        ' "&sll=40.7%2C-74.0".
        If Not String.IsNullOrEmpty(Me.CenterPoint) Then
            additional_query.Append("&sll=" & Uri.EscapeDataString(Me.CenterPoint))
        End If
        If Not String.IsNullOrEmpty(Me.BoundingBox) Then
            additional_query.Append("&sspn=" & Uri.EscapeDataString(Me.BoundingBox))
        End If
        ' "localonly" in any case matches the property default and is not sent; any other
        ' non-empty value goes out as "&mrt=".
        If Not String.IsNullOrEmpty(Me.ListingType) AndAlso Not String.Equals(Me.ListingType.ToLower, "localonly") Then
            additional_query.Append("&mrt=" & Uri.EscapeDataString(Me.ListingType.ToLower))
        End If
        Return Execute(SearchType.Local, additional_query.ToString, True)
    End Function

    Public Overloads Function Execute(ByVal searchQuery As String) As LocalResponse
        ' The query stays set on the instance for later calls without an argument.
        Me.Query = searchQuery
        Return Execute()
    End Function
End Class
