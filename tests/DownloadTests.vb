Imports System.Text

Public Class DownloadTests
    ''' <summary>
    ''' Saved pages and the link list are read back as gb2312 throughout these tests.
    ''' </summary>
    Private Shared ReadOnly Gb As Encoding = Encoding.GetEncoding("gb2312")

    ''' <summary>The link list the download leaves in the save folder, renamed with the time.</summary>
    Private Shared Function LinkList(ByVal save As String) As String
        ' Single fails unless exactly one such file exists in the save folder.
        Return File.ReadAllText(Directory.GetFiles(save, "下载链接*.txt").Single, Gb)
    End Function

    <Fact>
    Public Sub DoubanAlbumStandardSavesEveryPhotoOfEveryPage()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     ' The link starts at ?start=18, yet every photo is expected and the link list
                     ' names the album without the query, so the offset must not cut the download
                     ' short.
                     Dim save As String = d.Download(f, "http://www.douban.com/photos/album/1001/?start=18")
                     Dim a = Desk.Album("douban", "1001")
                     Dim folder As String = Path.Combine(save, a.Title)
                     Assert.Equal("下载完毕，共100张", f.iAlbum.Text)
                     Desk.AssertSaved(a.Photos, folder, Desk.ById)
                     ' The 100 photos plus the album html and 下载失败文件.txt.
                     Assert.Equal(102, Directory.GetFiles(folder).Length)
                     Dim html As String = File.ReadAllText(Path.Combine(folder, a.Title & ".html"), Gb)
                     Assert.Contains("<title>" & a.Title & "</title>", html)
                     ' Each entry is the bold name, a break, the img, a break and the caption, one
                     ' per CRLF line.
                     Assert.Contains("<b>p100109.jpg</b>" & vbCrLf & "<br>" & vbCrLf & "<img src=""p100109.jpg""/>" & vbCrLf & "<br>" & vbCrLf & "花9" & vbCrLf, html)
                     ' Empty means no photo failed.
                     Assert.Equal("", File.ReadAllText(Path.Combine(folder, "下载失败文件.txt")))
                     Assert.Contains("http://www.douban.com/photos/album/1001/ download finish", LinkList(save))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DoubanBigPhotoTakesTheLargeCopyWhereThereIsOne()
        Desk.Run(Sub(d)
                     Dim save As String = d.Download(d.Open(), "http://www.douban.com/photos/album/1002/", bigPhoto:=True)
                     Desk.AssertSaved(Desk.Album("douban", "1002").Photos, Path.Combine(save, "小城故事"), Desk.ById, Function(p) If(p.Large, "large", ""))
                 End Sub)
    End Sub

    <Fact>
    Public Sub CelebrityAndMusicianBigPhotosAreTheRawCopies()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim save As String = d.Download(f, "http://movie.douban.com/celebrity/3001/photos/" & vbCrLf & "http://music.douban.com/musician/3002/photos/", bigPhoto:=True)
                     Assert.Equal("下载完毕，共50张", f.iAlbum.Text)
                     ' The musician's album is "乐队: 现场/2013": the characters a folder cannot hold become spaces.
                     For Each folder In {"某演员的图片", "乐队  现场 2013"}
                         ' The colon becomes a space beside the one already after it, hence the
                         ' two spaces.
                         Dim a = Desk.Stub.Albums.Single(Function(x) x.Title.Replace(":", " ").Replace("/", " ") = folder)
                         Desk.AssertSaved(a.Photos, Path.Combine(save, folder), Desk.ById, Function(p) "raw")
                     Next
                     Assert.Contains("<br>" & vbCrLf & "剧照45" & vbCrLf, File.ReadAllText(Path.Combine(save, "某演员的图片", "某演员的图片.html"), Gb))
                 End Sub)
    End Sub

    <Fact>
    Public Sub OnlineAlbumLinksEachPhotoToItsAuthor()
        Desk.Run(Sub(d)
                     Dim save As String = d.Download(d.Open(), "http://www.douban.com/online/2001/album/2001/")
                     Dim a = Desk.Album("online", "2001")
                     Dim html As String = File.ReadAllText(Path.Combine(save, a.Title, a.Title & ".html"), Gb)
                     Desk.AssertSaved(a.Photos, Path.Combine(save, a.Title), Desk.ById)
                     For Each p In a.Photos
                         ' A photo without an author is checked only for its image entry.
                         If p.Author = "" Then
                             Assert.Contains("<br>" & vbCrLf & "<img src=""p" & p.Id & ".jpg""/>", html)
                         Else
                             Assert.Contains("<a href=""http://www.douban.com/people/" & p.Author & "/", html)
                         End If
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub PconlineAlbumSavesTheListPagePhotos()
        Desk.Run(Sub(d)
                     Dim save As String = d.Download(d.Open(), "http://dp.pconline.com.cn/photo/4001.html")
                     Dim a = Desk.Album("pconline", "4001")
                     Assert.Equal(4, a.Photos.Count)
                     Desk.AssertSaved(a.Photos, Path.Combine(save, "山水1"), Desk.ByPlace)
                     Assert.Contains("http://dp.pconline.com.cn/photo/list_4001.html download finish", LinkList(save))
                 End Sub)
    End Sub

    <Fact>
    Public Sub PconlineUserDownloadsEveryAlbumOfEveryPage()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim save As String = d.Download(f, "http://dp.pconline.com.cn/lens/myphoto.html")
                     Dim albums = Desk.Stub.Albums.Where(Function(a) a.Owner = "lens").ToList
                     Assert.Equal(5, albums.Count)
                     Assert.Equal("下载完毕，共" & albums.Sum(Function(a) a.Photos.Count) & "张", f.iAlbum.Text)
                     For Each a In albums
                         Desk.AssertSaved(a.Photos, Path.Combine(save, a.Title), Desk.ByPlace)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub Album163IsReadAsGbk()
        Desk.Run(Sub(d)
                     Dim save As String = d.Download(d.Open(), "http://pp.163.com/alice/pp/5001.html")
                     Desk.AssertSaved(Desk.Album("163", "5001").Photos, Path.Combine(save, "海边"), Desk.ByPlace)
                 End Sub)
    End Sub

    <Fact>
    Public Sub HuabanBoardSavesAllPinsWithTheirTypesAndCaptions()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim save As String = d.Download(f, "http://huaban.com/boards/6001/")
                     Dim a = Desk.Album("board", "6001")
                     Dim folder As String = Path.Combine(save, "猫咪_花瓣")
                     Dim html As String = File.ReadAllText(Path.Combine(folder, "猫咪_花瓣.html"), Gb)
                     ' The extension follows the pin's type, with jpeg shortened: place 3 of type
                     ' png is 3.png, of type jpeg 3.jpg.
                     Dim name As Func(Of SiteStub.SitePhoto, Integer, String) = Function(p, place) place & "." & If(p.Type.EndsWith("jpeg"), "jpg", p.Type)
                     ' The board page embeds only the first 20 of the 130 pins; the rest come as
                     ' JSON after the last id seen, in batches of limit, 100 when none is sent.
                     Assert.Equal("下载完毕，共130张", f.iAlbum.Text)
                     Desk.AssertSaved(a.Photos, folder, name)
                     For i As Integer = 1 To a.Photos.Count
                         Assert.Contains("<img src=""" & name(a.Photos(i - 1), i) & """/>" & vbCrLf & "<br>" & vbCrLf & a.Photos(i - 1).Caption & vbCrLf, html)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub HuabanUserDownloadsEveryBoard()
        Desk.Run(Sub(d)
                     Dim save As String = d.Download(d.Open(), "http://huaban.com/mika/")
                     For Each a In Desk.Stub.Albums.Where(Function(x) x.Owner = "mika")
                         ' Each board folder holds its photos plus the html and the failure list;
                         ' the user page embeds only two boards, so the rest must be fetched by
                         ' max.
                         Assert.Equal(a.Photos.Count + 2, Directory.GetFiles(Path.Combine(save, a.Title & "_花瓣")).Length)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub HuabanSearchReadsEveryResultPage()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim save As String = d.Download(f, "http://huaban.com/search/?q=cat")
                     ' The search page embeds 20 pins and pin_count; the other 100 come from page
                     ' and per_page requests, page n starting after (n-1)*per_page pins.
                     Assert.Equal("下载完毕，共120张", f.iAlbum.Text)
                     Desk.AssertSaved(Desk.Album("search", "cat").Photos, Path.Combine(save, "cat_花瓣搜索"), Desk.ByPlace)
                 End Sub)
    End Sub

    <Fact>
    Public Sub OneFolderPutsEverythingInTheSaveFolderUnderTheAlbumName()
        Desk.Run(Sub(d)
                     Dim save As String = d.Download(d.Open(), "http://www.douban.com/photos/album/1002/", oneFolder:=True)
                     Dim a = Desk.Album("douban", "1002")
                     ' No album subfolder is made.
                     Assert.Empty(Directory.GetDirectories(save))
                     ' Every name is prefixed with the album title, for example 小城故事p100201.jpg.
                     Desk.AssertSaved(a.Photos, save, Function(p, place) a.Title & Desk.ById(p, place))
                     Assert.Contains("<img src=""小城故事p100201.jpg""/>", File.ReadAllText(Path.Combine(save, a.Title & ".html"), Gb))
                     Assert.True(File.Exists(Path.Combine(save, a.Title & "下载失败文件.txt")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub LinkChecksStopBeforeAnyDownload()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     f.tSavePath.Text = Path.Combine(d.Folder, "save")
                     ' An empty list, an unknown site, and two two-line lists whose second link is
                     ' of another kind than the first.
                     For Each links As String In {"", "http://www.example.com/album/1/", "http://www.douban.com/photos/album/1001/" & vbCrLf & "http://huaban.com/boards/6001/", "http://huaban.com/boards/6001/" & vbCrLf & "http://huaban.com/search/?q=cat"}
                         f.tLink.Text = links
                         f.btnDownload.PerformClick()
                         ' Still enabled means the click returned without starting the worker.
                         Assert.True(f.btnDownload.Enabled)
                     Next
                     ' Four inputs give three messages, so one input is refused with no message
                     ' box.
                     Assert.Equal({"请检查输入的链接地址", "请检查输入的链接地址：第2个", "请检查输入的链接地址：第2个"}, d.Messages)
                     ' Nothing was written to the save folder.
                     Assert.Empty(Directory.GetFileSystemEntries(f.tSavePath.Text))
                 End Sub)
    End Sub

End Class
