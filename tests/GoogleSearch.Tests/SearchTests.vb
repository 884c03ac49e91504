''' <summary>
''' Each kind of search, paging and a failed reply, run as a caller would against the
''' search-service stand-in, then how every search builds its request.
''' </summary>
Public Class SearchTests
    Implements IClassFixture(Of ServiceFixture)

    ''' <summary>
    ''' One fixture, and so one server and one captured console, serves every test in the class;
    ''' xUnit runs a class's tests one at a time, so LastRequest reflects the request of the running
    ''' test.
    ''' </summary>
    Private ReadOnly _Service As ServiceFixture

    Public Sub New(service As ServiceFixture)
        _Service = service
    End Sub

#Region " Searches "
    <Fact>
    Public Sub EmptyQueryReturnsNothing()
        ' The test expects Execute with an empty query to return Nothing rather than a reply.
        Assert.Null(New WebSearch().Execute(""))
    End Sub

    <Fact>
    Public Sub WebSearchReadsResultsAndCountryNarrows()
        Dim first As WebResult = New WebSearch().Execute("rose garden").Data.Results.Single()
        Assert.Equal("Rose <b>garden</b> care", first.Title)
        Assert.Equal("http://roses.example.com/care", first.Url)
        Assert.Equal("How to look after a rose garden through the seasons.", first.Content)

        Dim uk As WebResponse = New WebSearch With {.Country = "uk"}.Execute("garden")
        Assert.Equal({"Vegetable garden planner", "Garden tools reviewed", "Night garden photos"}, uk.Data.Results.Select(Function(r) r.TitleNoFormatting))

        Dim engine As String = "http://cse.example.com/Engines/Garden.xml"
        Call New WebSearch With {.CustomSearchEngineUrl = engine}.Execute("garden")
        ' Only the end of the request is checked, so this holds wherever the other parameters
        ' fall.
        Assert.EndsWith("&cref=" & Uri.EscapeDataString(engine), _Service.LastRequest)
    End Sub

    <Fact>
    Public Sub LocalSearchReadsPlacesAndListingTypeNarrows()
        Dim first As LocalResult = New LocalSearch().Execute("coffee").Data.Results(0)
        ' Latitude and Longitude are compared exactly, so they must parse to the same Double as
        ' the data.
        Assert.Equal(47.6097, first.Latitude)
        Assert.Equal(-122.3331, first.Longitude)
        Assert.Equal({"main", "fax"}, first.PhoneNumbers.Select(Function(p) p.Type))
        Assert.Equal("(206) 555-0102", first.PhoneNumbers(1).Number)
        Assert.Equal({"12 Pine St", "Seattle, WA"}, first.AddressLines)

        ' ListingType narrows the same way as Country, which is what leaves the Portland item out.
        Dim kml As LocalResponse = New LocalSearch With {.ListingType = "kmlonly"}.Execute("coffee")
        Assert.Equal(3, kml.Data.Results.Count)
        Assert.DoesNotContain(kml.Data.Results, Function(r) r.City = "Portland")
    End Sub

    <Fact>
    Public Sub VideoSearchReadsVideosAndScoringOrdersNewestFirst()
        Dim first As VideoResult = New VideoSearch().Execute("kayak").Data.Results(0)
        Assert.Equal("http://video.example.com/thumb/roll.jpg", first.ThumbnailUrl)
        Assert.Equal(312, first.Duration)
        Assert.Equal(10450, first.ViewCount)
        Assert.Equal(4.5, first.Rating)

        Dim newest As VideoResponse = New VideoSearch With {.Scoring = "d"}.Execute("kayak")
        Assert.Equal({"Sea kayak trip", "Building a wooden kayak", "Kayak rolling lesson", "Whitewater kayak fails"}, newest.Data.Results.Select(Function(r) r.TitleNoFormatting))
    End Sub

    <Fact>
    Public Sub BlogSearchReadsPosts()
        Dim post As BlogResult = New BlogSearch().Execute("rye bread").Data.Results.Single()
        Assert.Equal("http://bakery-notes.example.org/rye", post.PostUrl)
        Assert.Equal("Bram", post.Author)
        Assert.Equal("Thu, 02 Apr 2009 18:20:00 GMT", post.PublishedDate)
    End Sub

    <Fact>
    Public Sub NewsSearchReadsStoriesAndFindsQuoteIdWithoutQuery()
        Dim story As NewsResult = New NewsSearch().Execute("harbor seals").Data.Results.Single()
        Assert.Equal("Example Gazette", story.Publisher)
        Assert.Equal("http://news.example.co.uk/seals", story.UnescapedUrl)

        Dim quoted As NewsResponse = New NewsSearch With {.QuoteId = "tHarbor1"}.Execute()
        Assert.Equal({"The harbor bridge reopened after repairs.", "A record count of harbor seals this spring."}, quoted.Data.Results.Select(Function(r) r.Content))
    End Sub

    <Fact>
    Public Sub BookSearchReadsBooksAndLibraryAndFullBooksNarrow()
        ' Results keep the order of the data, since only scoring=d reorders them.
        Dim harvard As BookResponse = New BookSearch With {.Library = "Harvard"}.Execute("lighthouse")
        Assert.Equal({"LK01", "LC03", "LS04"}, harvard.Data.Results.Select(Function(r) r.BookId))
        Assert.Equal(212, harvard.Data.Results(0).PageCount)

        Dim full As BookResponse = New BookSearch With {.OnlyFullBooks = True}.Execute("lighthouse")
        Assert.Equal({"LK01", "LE02"}, full.Data.Results.Select(Function(r) r.BookId))
    End Sub

    <Fact>
    Public Sub ImageSearchReadsSizesAndImageTypeNarrows()
        Dim photos As ImageResponse = New ImageSearch With {.ImageType = "photo"}.Execute("lighthouse")
        Assert.Equal({"Red lighthouse", "Old lighthouse in fog"}, photos.Data.Results.Select(Function(r) r.TitleNoFormatting))
        Assert.Equal(1600, photos.Data.Results(0).Width)
        Assert.Equal(1200, photos.Data.Results(0).Height)
    End Sub

    <Fact>
    Public Sub PatentSearchReadsPatentsAndIssuedOrFiledNarrows()
        Dim issued As PatentResponse = New PatentSearch With {.OnlyIssuedPatents = True}.Execute("bicycle")
        Assert.Equal({"1000001", "1000002"}, issued.Data.Results.Select(Function(r) r.PatentNumber))
        Assert.Equal("Fold Works", issued.Data.Results(0).Assignee)

        Dim filed As PatentResult = New PatentSearch With {.OnlyFiledPatents = True}.Execute("bicycle").Data.Results.Single()
        Assert.Equal("filed", filed.PatentStatus)
    End Sub

    <Fact>
    Public Sub LargeResultSetAndStartIndexGivePages()
        ' Large asks for 8 per page, but "garden" matches only 5 items, so all 5 come back.
        Assert.Equal(5, New WebSearch With {.ResultSetSize = "large"}.Execute("garden").Data.Results.Count)

        ' With 5 matches and pages of 4, start 4 gives page index 4 \ 4 = 1, pages starting at 0
        ' and 4 labelled 1 and 2, and one result left.
        Dim second As WebData = New WebSearch With {.StartIndex = 4}.Execute("garden").Data
        Assert.Equal("Night garden photos", second.Results.Single().TitleNoFormatting)
        Assert.Equal(5, second.Cursor.EstimatedResultCount)
        Assert.Equal(1, second.Cursor.CurrentPageIndex)
        Assert.Equal({"0", "4"}, second.Cursor.Pages.Select(Function(p) p.Start))
        Assert.Equal({"1", "2"}, second.Cursor.Pages.Select(Function(p) p.Label))
    End Sub

    <Fact>
    Public Sub FailedReplyRaisesArgumentException()
        Dim failure = Assert.Throws(Of ArgumentException)(Function() New WebSearch With {.Version = "2.0"}.Execute("garden"))
        Assert.Equal("invalid version: 2.0", failure.Message)
    End Sub
#End Region

#Region " Requests "
    <Fact>
    Public Sub DefaultsAreLeftOutOtherValuesSentLowerCasedAndQueryWhole()
        ' No item holds all these words, so the reply is empty; the point is the request, where
        ' the whole query is escaped once and unset options are left out.
        Dim query As String = "c++ & c# 100% a/b ?x=1"
        Assert.Equal(0, New ImageSearch().Execute(query).Data.Results.Count)
        Assert.Equal("/ajax/services/search/images?q=" & Uri.EscapeDataString(query) & "&v=1.0", _Service.LastRequest)

        Dim search As New ImageSearch With {.Safe = "Off", .ImageSize = "Medium", .HostLanguage = "FR", .ResultSetSize = "Large"}
        Assert.Equal(2, search.Execute("lighthouse").Data.Results.Count)
        ' The expected parameters are lower-cased and in a fixed order, so the check fails if
        ' either changes; rsz=large lets both lighthouse images through.
        Assert.Equal("/ajax/services/search/images?q=lighthouse&v=1.0&rsz=large&hl=fr&safe=off&imgsz=medium", _Service.LastRequest)
    End Sub

    <Fact>
    Public Sub QueryIsKeptForLaterExecute()
        Dim search As New BlogSearch()
        search.Execute("rye")
        ' Execute with no argument is expected to reuse "rye" from the earlier call.
        Assert.Equal("Rye bread notes", search.Execute().Data.Results.Single().TitleNoFormatting)
    End Sub
#End Region
End Class
