''' <summary>
''' DArt and its REST client against the art-service stand-in (catalog.xml in the test's bin/).
''' </summary>
Public Class DArtTests

    ''' <summary>
    ''' Runs before every test, but Start only acts once; it must come before any AmazonECSQuery is
    ''' built, because the client reads the service URL in its constructor.
    ''' </summary>
    Public Sub New()
        ArtService.Start()
    End Sub

    Private Shared Function Search(ByVal title As String, ByVal artist As String) As ItemSearchRequest
        ' An empty title or artist is still sent as an empty parameter, since Invoke skips only
        ' Nothing.
        Return New ItemSearchRequest With {.Title = title, .Artist = artist, .SearchIndex = "Music", .ResponseGroup = New List(Of String) From {"Large"}}
    End Function

    <Fact>
    Public Sub DownloadArt_SavesFirstMatchsLargeImage_AndNothingWithoutMatch()
        Dim out As String = ArtService.OutFolder("DownloadArt")
        Dim art As New DArt()

        art.DownloadArt("Music", Path.Combine(out, "cover.png"), "Harbour Songs (Live)", "Northern Lights")
        art.DownloadArt("Music", Path.Combine(out, "none.png"), "Unknown Song", "Nobody Known")

        ' The saved file must match the large image byte for byte, and the search with no match
        ' must leave no file.
        Assert.Equal(ArtService.Image("B000HARBOR-L.png"), File.ReadAllBytes(Path.Combine(out, "cover.png")))
        Assert.False(File.Exists(Path.Combine(out, "none.png")))
    End Sub

    <Fact>
    Public Sub ItemSearch_ErrorAnswerThrows_AndGetImageURLGivesEmpty()
        ' A wrong secret changes only the signature; the error code must lead the message, and
        ' GetImageURL must return an empty string.
        Dim wrongSecret As New AmazonECSQuery("YOUR_AWS_ACCESS_KEY_ID", "WRONG_SECRET")

        Dim e As AmazonECSException = Assert.Throws(Of AmazonECSException)(Function() wrongSecret.ItemSearch(Search("Harbour Songs", "")))
        Assert.StartsWith("SignatureDoesNotMatch", e.Message)
        Assert.Equal("", New DArt().GetImageURL(wrongSecret, Search("Harbour Songs", "")))
    End Sub

    <Fact>
    Public Sub ItemSearch_SeveralRequests_OneItemsGroupEachInOrder()
        Dim client As New AmazonECSQuery("YOUR_AWS_ACCESS_KEY_ID", "YOUR_AWS_SECRET_KEY")

        ' Both requests go out in one GET; the answer must hold one Items group per request, in
        ' the same order.
        Dim response As ItemSearchResponse = client.ItemSearch(Search("Small Hours", ""), Search("", "Northern Lights"))

        Assert.Equal(2, response.Items.Count)
        Assert.EndsWith("/images/B000SMALLH-L.png", response.Items(0).Item(0).LargeImage.URL)
        Assert.EndsWith("/images/B000HARBOR-L.png", response.Items(1).Item(0).LargeImage.URL)
    End Sub

End Class
