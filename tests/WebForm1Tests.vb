''' <summary>
''' These tests drive the running site over HTTP through Page objects and share one Site fixture for
''' the whole class, so every test sees the same server and wish-list file, which the fixture
''' deletes once at start. For that reason each test uses its own product names and serial numbers
''' and mostly checks with Contains rather than exact lists. The restart test stops and starts that
''' same server, then damages the file and puts back its saved bytes.
''' </summary>
Public Class WebForm1Tests
    Implements IClassFixture(Of Site)

    Private ReadOnly Site As Site

    Public Sub New(site As Site)
        Me.Site = site
    End Sub

    <Fact>
    Public Sub OpeningThePageListsTheWishes()
        Call New Page(Site.Url).Add("Globe", "11")
        Assert.Contains("Globe", New Page(Site.Url).List("lstWishList"))
    End Sub

    <Fact>
    Public Sub AddingTwoProductsListsBothAndClearsTheBoxes()
        Dim page As New Page(Site.Url)
        page.Add("Lamp", "21")
        page.Add("Desk", "22")
        Assert.Contains("Lamp", page.List("lstWishList"))
        Assert.Contains("Desk", page.List("lstWishList"))
        Assert.Equal("", page.Text("txtProductName"))
        Assert.Equal("", page.Text("txtProductSN"))
        ' Users adding at the same time: each add succeeds and none is lost.
        Dim pages = Enumerable.Range(0, 20).Select(Function(i) New Page(Site.Url)).ToArray()
        ' Each Add blocks on a result, so raising the pool minimum lets all twenty posts start
        ' together instead of waiting for the pool to grow.
        Threading.ThreadPool.SetMinThreads(pages.Length * 2, pages.Length * 2)
        Task.WaitAll(pages.Select(Function(p, i) Task.Run(Sub() p.Add($"Pen{i}", $"23{i}"))).ToArray())
        ' Except keeps any PenN name missing from a freshly loaded list, so an empty result means
        ' every concurrent add was kept.
        Assert.Empty(pages.Select(Function(p, i) $"Pen{i}").Except(New Page(Site.Url).List("lstWishList")))
    End Sub

    <Theory>
    <InlineData("", "31", "The product name is required.")>
    <InlineData("Chair", "", "The serial number is required.")>
    <InlineData("Chair", "12a", "The serial number must be all digits.")>
    Public Sub AnInvalidProductShowsTheSummaryAndAddsNothing(name As String, serialNumber As String, message As String)
        Dim page As New Page(Site.Url)
        Dim before = page.List("lstWishList")
        page.Add(name, serialNumber)
        Assert.Contains(message, page.Summary())
        ' A new page reloads the list from the server, so equality shows nothing was stored.
        Assert.Equal(before, New Page(Site.Url).List("lstWishList"))
    End Sub

    <Fact>
    Public Sub PickingWishesAddsThemToTheBuyList()
        Dim page As New Page(Site.Url)
        page.Add("Bike", "41")
        page.Add("Kite", "42")
        page.Pick("41")
        page.Pick("42")
        Assert.Equal({"Bike", "Kite"}, page.List("lstBuyList"))
    End Sub

    <Fact>
    Public Sub TheWishListIsReadBackFromTheFileAfterARestart()
        Call New Page(Site.Url).Add("Tent", "51")
        Site.Stop()
        Site.Start()
        Dim page As New Page(Site.Url)
        Assert.Contains("Tent", page.List("lstWishList"))
        ' An add fails, and does not save over a file that cannot be read.
        Dim saved = IO.File.ReadAllBytes(Site.WishListFile)
        Dim damaged = saved.Take(50).ToArray()
        IO.File.WriteAllBytes(Site.WishListFile, damaged)
        ' EnsureSuccessStatusCode turns the server's error response into this exception.
        Assert.Throws(Of HttpRequestException)(Sub() page.Add("Sofa", "52"))
        ' Unchanged bytes show the failed add wrote nothing; restoring the file afterwards keeps
        ' later tests on this shared fixture working.
        Assert.Equal(damaged, IO.File.ReadAllBytes(Site.WishListFile))
        IO.File.WriteAllBytes(Site.WishListFile, saved)
    End Sub
End Class
