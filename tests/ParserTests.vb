''' <summary>The rules the download jobs rest on, read through the parsers against the sites' stand-in.</summary>
Public Class ParserTests

    <Fact>
    Public Sub DoubanAlbumOfExactlyTwoPagesReadsTwoPages()
        Desk.Run(Sub(d)
                     ' Using disposes the parser object when the check ends, including when an
                     ' assertion throws.
                     Using gP As New GetPhotoList
                         gP.GetPhotoListAlbum("http://www.douban.com/photos/album/1003/")
                         ' Album 1003 holds exactly two pages of photos, so the page count must
                         ' come out as 2.
                         Assert.Equal(2, gP.nPages)
                         ' Each photo id is p, the album's photo Id, then .jpg, taken in album
                         ' order, so a page that is read twice or skipped breaks the match.
                         Assert.Equal(Desk.Album("douban", "1003").Photos.Select(Function(p) "p" & p.Id & ".jpg"), gP.phList.Select(Function(p) p.ph_id))
                         Assert.All(gP.phList, Sub(p) Assert.Equal("", p.dec))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub PconlineUserWithoutPagerHasOnePage()
        Desk.Run(Sub(d)
                     Using pH As New GetAlbumList
                         pH.GetAlbumListTaipingyang("http://dp.pconline.com.cn/solo/myphoto.html")
                         ' A user page without a pager reports 0 pages yet still yields its one
                         ' album, so 0 here stands for a single page, not for none.
                         Assert.Equal(0, pH.nPages)
                         Assert.Equal({"http://dp.pconline.com.cn/photo/list_4001.html"}, pH.strAlbumList)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub EmptyBoardIsPassedOver()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     ' Two board URLs go in as one vbCrLf-joined list; board 6005 is empty, so the
                     ' count of 2 and the single folder both come from 6003 alone.
                     Dim save As String = d.Download(f, "http://huaban.com/boards/6005/" & vbCrLf & "http://huaban.com/boards/6003/")
                     Assert.Equal("下载完毕，共2张", f.iAlbum.Text)
                     Assert.Equal({"画板6003_花瓣"}, Directory.GetDirectories(save).Select(Function(x) Path.GetFileName(x)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ListObjectsReadEachPageAfresh()
        ' A page with nothing on it gives an empty list; a paged list read again by the same object ends.
        Desk.Run(Sub(d)
                     Using pH As New GetAlbumList, gP As New GetPhotoList
                         pH.GetAlbumListTaipingyang("http://dp.pconline.com.cn/nobody/myphoto.html")
                         Assert.Empty(pH.strAlbumList)
                         gP.GetPhotoListTaipingyang("http://dp.pconline.com.cn/photo/list_4007.html")
                         Assert.Equal(0, gP.nPhotos)
                         ' The two objects are read on separate tasks at the same time, each twice
                         ' with the same URL. The counts after the second read equal one read's
                         ' worth, 5 albums and 100 photos, so nothing from the first read is kept.
                         Dim albums As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub()
                                                                                           pH.GetAlbumListTaipingyang("http://dp.pconline.com.cn/lens/myphoto.html")
                                                                                           pH.GetAlbumListTaipingyang("http://dp.pconline.com.cn/lens/myphoto.html")
                                                                                       End Sub)
                         Dim photos As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub()
                                                                                           gP.GetPhotoListAlbum("http://www.douban.com/photos/album/1001/")
                                                                                           gP.GetPhotoListAlbum("http://www.douban.com/photos/album/1001/")
                                                                                       End Sub)
                         ' WaitAll returns False after 60 seconds, so a read that never ends fails
                         ' the test instead of hanging the run.
                         Assert.True(Threading.Tasks.Task.WaitAll({albums, photos}, 60000))
                         Assert.Equal(5, pH.strAlbumList.Length)
                         Assert.Equal(100, gP.phList.Count)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub HuabanUserPageThatFailsIsAnError()
        Desk.Run(Sub(d)
                     Using pH As New GetAlbumList
                         ' Assert.Throws matches the exact type, so the failure must surface as a
                         ' plain Exception, not a subclass.
                         Assert.Throws(Of Exception)(Sub() pH.GetAlbumListHB("http://huaban.com/no/such/"))
                     End Using
                 End Sub)
    End Sub

End Class
