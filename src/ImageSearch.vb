Public Class ImageSearch
    Inherits Search

    ''' <summary>
    ''' Filter for explicit adult content. 'active', 'moderate', 'off'. Default is "moderate".
    ''' </summary>
    Public Property Safe As String = "moderate"

    ''' <summary>
    ''' Picture size. 'small', 'medium', 'large' or 'xlarge' (10MB+).
    ''' </summary>
    Public Property ImageSize As String

    ''' <summary>
    ''' Color mode for image retrieval. 'color', 'gray', 'mono' or 'trans'
    ''' </summary>
    Public Property ImageColor As String

    ''' <summary>
    ''' Type of images to return. 'face', 'photo' or 'clipart'
    ''' </summary>
    Public Property ImageType As String

    ''' <summary>
    ''' Only return images of a specified type. Some of the allowed values are: bmp, gif, png, jpg, svg, pdf.
    ''' </summary>
    Public Property FileType As String

    ''' <summary>
    ''' Search a site instead of the whole web
    ''' </summary>
    Public Property SiteSearch As String

    ''' <summary>
    ''' Searchs Images
    ''' </summary>
    Public Overloads Function Execute() As ImageResponse
        Dim additional_query As New System.Text.StringBuilder
        ' "moderate" in any case matches the property default and is never sent; an empty or
        ' null value also sends nothing, so only other values add "&safe=".
        If Not String.IsNullOrEmpty(Me.Safe) AndAlso Not String.Equals(Me.Safe.ToLower, "moderate") Then
            additional_query.Append("&safe=" & Uri.EscapeDataString(Me.Safe.ToLower))
        End If
        ' Each filter below is added only when non-empty and is always lowercased, so "Large"
        ' goes out as "&imgsz=large".
        If Not String.IsNullOrEmpty(Me.ImageSize) Then
            additional_query.Append("&imgsz=" & Uri.EscapeDataString(Me.ImageSize.ToLower))
        End If
        If Not String.IsNullOrEmpty(Me.ImageColor) Then
            additional_query.Append("&imgcolor=" & Uri.EscapeDataString(Me.ImageColor.ToLower))
        End If
        If Not String.IsNullOrEmpty(Me.ImageType) Then
            additional_query.Append("&imgtype=" & Uri.EscapeDataString(Me.ImageType.ToLower))
        End If
        If Not String.IsNullOrEmpty(Me.FileType) Then
            additional_query.Append("&as_filetype=" & Uri.EscapeDataString(Me.FileType.ToLower))
        End If
        If Not String.IsNullOrEmpty(Me.SiteSearch) Then
            ' The site is lowercased too, so "Example.com" is sent as "example.com".
            additional_query.Append("&as_sitesearch=" & Uri.EscapeDataString(Me.SiteSearch.ToLower))
        End If
        Return Execute(SearchType.Image, additional_query.ToString, True)
    End Function

    Public Overloads Function Execute(ByVal searchQuery As String) As ImageResponse
        ' The query stays set on the instance for later calls without an argument.
        Me.Query = searchQuery
        Return Execute()
    End Function
End Class
