''' <summary>
''' Collects photo links from several kinds of gallery pages into the public lists phList,
''' strPhotoList and pinList, with one public method per page layout. The paged album methods first
''' call GetWebCode, which downloads the first page, asks GetPageList for the URLs of the remaining
''' pages and has five thread-pool workers running GetWebCode2 fetch them in parallel, concatenating
''' everything into strWebCode before regular expressions cut out the items. The single-page and
''' JSON-list methods download straight into strWebCode instead. strWebCode, strPageList, nPages and
''' the result lists are shared instance state, so one instance should run one method at a time;
''' phList and pinList are only appended to or deduplicated, never cleared. Every failure reaches
''' the caller as a plain Exception carrying only the original message.
''' </summary>
Public Class GetPhotoList
    Implements IDisposable

    Private _strAlbumName As String
    ''' <summary>
    ''' Number of page-fetching workers, numbered 1 to nThreadNum; field initializers run in
    ''' declaration order, so it is already 5 when strWebCodeArr is sized from it.
    ''' </summary>
    Private nThreadNum As Integer = 5
    Private objAnalyze As New Analyze
    Private strWebCode As String
    ''' <summary>
    ''' One event per worker, with worker i signalling entry i-1; GetWebCode blocks until all are
    ''' set.
    ''' </summary>
    Private mhs As New List(Of Threading.ManualResetEvent)
    ''' <summary>
    ''' Bounds 0 to nThreadNum; worker i writes its HTML into slot i, so slot 0 is left empty.
    ''' </summary>
    Private strWebCodeArr(nThreadNum) As String
    Public phList As New List(Of douban)
    Private _nPages As Integer
    ''' <summary>
    ''' URLs of pages 2 to nPages, filled by GetPageList and read by index in GetWebCode2.
    ''' </summary>
    Private strPageList As New List(Of String)
    Private _nPhotos As Integer
    Public strPhotoList() As String
    Public pinList As New List(Of pin)
    Public str163ppList() As String

    ''' <summary>
    ''' Work item handed to each worker: intTh is the 1-based worker number that picks its slice of
    ''' strPageList, and strPage only holds the URL currently being fetched.
    ''' </summary>
    Private Structure sT
        Dim intTh As Integer
        Dim strPage As String
    End Structure

    ''' <summary>
    ''' 专辑名称
    ''' </summary>
    Public Property strAlbumName() As String
        Get
            Return _strAlbumName
        End Get

        Set(ByVal Value As String)
            _strAlbumName = Value
        End Set
    End Property

    ''' <summary>
    ''' 专辑总页数:每页18张(专辑)/40张(音乐人，公共人物)照片
    ''' </summary>
    Public Property nPages() As Integer
        Get
            Return _nPages
        End Get
        Set(ByVal Value As Integer)
            _nPages = Value
        End Set
    End Property

    ''' <summary>
    ''' 专辑照片总数:即，从\t添加照片文件夹过来的链接的照片总数
    ''' </summary>
    Public Property nPhotos() As Integer
        Get
            Return _nPhotos
        End Get
        Set(ByVal Value As Integer)
            _nPhotos = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills strWebCode with the HTML of every page of a paged album: the first page is fetched
    ''' here, and the rest are fetched by the workers and appended in page order.
    ''' </summary>
    Private Sub GetWebCode(ByVal strAlbumLink As String)
        Try
            Using objGetSourceCode As New GetWebSourceCode
                strWebCode = objGetSourceCode.GetHtml(strAlbumLink)
                strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
                strAlbumName = strAlbumName.Trim  '删掉空格
            End Using
            ' GetPageList reads the photo count out of strWebCode, so it must run after the first
            ' page is downloaded.
            strPageList = GetPageList(strAlbumLink)
            ' With no further pages, strWebCode keeps only the first page and no workers are
            ' started.
            If strPageList.Count = 0 Then Exit Sub '未获取到专辑数

            ' Param is a structure, so each QueueUserWorkItem call boxes its own copy; reusing
            ' Param across iterations still gives every worker a distinct intTh.
            Dim Param As sT
            mhs.Clear()
            For i As Integer = 1 To nThreadNum
                ' The event is created unsignalled and added before its worker is queued, so
                ' mhs(i-1) exists when worker i sets it.
                Dim mh As New Threading.ManualResetEvent(False)
                mhs.Add(mh)
                Param.intTh = i
                Threading.ThreadPool.QueueUserWorkItem(AddressOf GetWebCode2, Param)
            Next
            Threading.WaitHandle.WaitAll(mhs.ToArray)
            ' Each worker holds a contiguous ascending slice of the pages, so appending slots 1 to
            ' 5 in order keeps the pages in sequence after the first one.
            For i As Integer = 1 To nThreadNum
                strWebCode &= strWebCodeArr(i)
            Next
        Catch ex As Exception
            ' Only the message is carried over; the original exception type and stack trace are
            ' dropped.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 分页获取内容：每页18张(专辑封面)40张(公共人物/音乐人)
    ''' </summary>
    ''' <param name="strAlbumLink">仅包含photos页（专辑封面、共22张照片，各页最后两张以后以最后一张的标题作为后两张照片的标题）</param>
    Private Function GetPageList(ByVal strAlbumLink As String) As List(Of String)
        ' This local shadows the nPhotos property, which is left unchanged; it stays 0 when
        ' neither count pattern matches.
        Dim nPhotos As Long
        Dim strItem, pat, pat2, pat3 As String
        strItem = strWebCode.Replace(vbLf, "")
        pat = "\074span\b\040class\b\075\042count\b\042\076.*\074\057span\b" '图片数，故使用分页获取
        pat2 = "\074span\b\040class\075\042pl\b\042\076\d+"
        Dim strPageList As New List(Of String)
        ' The first count pattern is tried before the second; in either case the count is the
        ' first run of digits inside the first match.
        If objAnalyze.strMatchList(pat, strItem).Count > 0 Then
            '专辑中一般有照片数量标识
            pat3 = objAnalyze.strMatchList(pat, strItem)(0)  '获取专辑照片数的HTML
            pat3 = objAnalyze.strMatchList("\d+", pat3)(0)  '得到专辑照片数
            nPhotos = Integer.Parse(pat3)
        ElseIf objAnalyze.strMatchList(pat2, strItem).Count > 0 Then
            '音乐人一般有“最新相片（数量）”的标识 
            pat3 = objAnalyze.strMatchList(pat2, strItem)(0)  '获取专辑照片数的HTML
            pat3 = objAnalyze.strMatchList("\d+", pat3)(0)  '得到专辑照片数
            nPhotos = Integer.Parse(pat3)
        Else
            ' After the message, the count is still 0, which yields 0 pages and an empty list, so
            ' GetWebCode stops after the first page.
            MessageBox.Show("未能获取到照片数量")
        End If

        Dim j As Integer
        ' The page size depends on the link: 40 photos per page when it contains musician or
        ' celebrity, otherwise 18.
        If Not strAlbumLink.Contains("musician") And Not strAlbumLink.Contains("celebrity") Then  '不是“公共人物”“音乐人”的专辑
            ' Ceiling division, for example 50 photos: 50 Mod 18 = 14, so 50 \ 18 + 1 = 3 pages,
            ' and the loop adds ?start=18 and ?start=36; the first page is not listed because it
            ' is already in strWebCode.
            If nPhotos Mod 18 = 0 Then
                _nPages = nPhotos \ 18
            Else
                _nPages = (nPhotos \ 18 + 1)
            End If
            For j = 1 To nPages - 1 '从第2页起，将各页网址加入泛型集合
                strPageList.Add(strAlbumLink & "?start=" & 18 * j)
            Next
        Else '是“公共人物”“音乐人”的专辑
            ' For example 80 photos: 80 Mod 40 = 0, so there are 2 pages and a single URL
            ' ?start=40.
            If nPhotos Mod 40 = 0 Then
                _nPages = nPhotos \ 40
            Else
                _nPages = (nPhotos \ 40 + 1)
            End If
            For j = 1 To nPages - 1 '从第2页起，将各页网址加入泛型集合
                strPageList.Add(strAlbumLink & "?start=" & 40 * j)
            Next
        End If

        Return strPageList
    End Function

    ''' <summary>
    ''' Worker body, which downloads one slice of strPageList into strWebCodeArr(intTh) and signals
    ''' its event. With p = (nPages - 1) \ 5, worker i takes indices p*(i-1) to p*i-1, and the last
    ''' worker takes everything from p*4 to the final index nPages-2. For example, nPages = 13 gives
    ''' 12 URLs and p = 2, so workers 1 to 4 take 0-1, 2-3, 4-5 and 6-7, and worker 5 takes 8-11.
    ''' With nPages = 3, p = 0, so workers 1 to 4 run empty loops and worker 5 fetches both URLs.
    ''' </summary>
    Private Function GetWebCode2(ByVal st As sT) As String
        '应通过strPageList()获取响应页面名，故使用专辑链接获取子页面，然后获取照片前、后名称

        Dim j As Integer
        Dim p As Integer = (nPages - 1) \ nThreadNum
        Dim strWebCode2 As String = ""
        If st.intTh <> nThreadNum Then '不是最后一个线程
            For j = (p) * (st.intTh - 1) To p * st.intTh - 1
                Using objGetWebSourceCode As New GetWebSourceCode
                    st.strPage = strPageList(j)
                    strWebCode2 &= objGetWebSourceCode.GetHtml(st.strPage)
                End Using
                ' Pauses 100 ms whenever the page index is a multiple of 10.
                If j Mod 10 = 0 Then System.Threading.Thread.Sleep(100)
            Next
        Else '是最后一个线程,最后一个专辑页暂不获取
            For j = (p) * (st.intTh - 1) To nPages - 2
                st.strPage = strPageList(j)
                Using objGetWebSourceCode As New GetWebSourceCode
                    strWebCode2 &= objGetWebSourceCode.GetHtml(st.strPage)
                End Using
                If j Mod 10 = 0 Then System.Threading.Thread.Sleep(100)
            Next
        End If

        ' The slot is written before the event is set, because GetWebCode reads the slots as soon
        ' as WaitAll returns.
        strWebCodeArr(st.intTh) = strWebCode2
        mhs(st.intTh - 1).Set()

        ' The work item is queued as a callback, so this return value is discarded; the result
        ' only travels through strWebCodeArr.
        Return strWebCode2
    End Function

    ''' <summary>
    ''' 领取豆瓣相册中的照片链接
    ''' </summary>
    Public Sub GetPhotoListAlbum(ByVal strAlbumLink As String)

        ' pat_link captures the thumbnail's file name, which becomes ph_id and is appended to the
        ' fixed full-size prefix to build link.
        Dim pat_link As String = "(?<=thumb\b\057public\b\057)\x70\d+\056jpg\b"
        Dim pat_dec = "(?<=title\b\075\042).*?(?=\042)"

        ' pat3 matches anchors with a non-empty title followed by an img tag, and pat4 matches
        ' anchors whose title is empty; the two passes together collect both kinds.
        Dim pat3 As String = "(?i)<a\b.*(?:(?!\btitle\b).)+title\s*=\s*[""""" & " ']([^""""" & "']+)[^>]*>\s*<img\b(?:(?!src).)*src\s*=\s*[""""" & "']((?:https?|ftp)://[-a-z\d.]+(?:/[-a-z\d+&@#/%=~_|!:,.;]*)?)"

        Dim pat4 As String = "(?i)<a\b.*(?:(?!\btitle\b).)+title\s*=\s*[""""" & " '][""""" & "'][^>]*>\s*<img\b(?:(?!src).)*src\s*=\s*[""""" & "']((?:https?|ftp)://[-a-z\d.]+(?:/[-a-z\d+&@#/%=~_|!:,.;]*)?)"


        Try
            ' Leaves the full album HTML, first page plus all further pages, in strWebCode for the
            ' matching below.
            GetWebCode(strAlbumLink)
            strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
            strAlbumName = strAlbumName.Trim  '删掉空格
            Dim MatchList() As String = objAnalyze.strMatchList(pat3, strWebCode)
            If MatchList.Count = 0 Then
                '未获取到有效图片内容，转下一个正则式
            Else
                Dim strA As String
                For Each strA In MatchList
                    Dim bfList As New douban
                    Dim matchres() As String = objAnalyze.strMatchList(pat_link, strA)
                    ' When no file name is found, ph_id and link keep their default values, but
                    ' the item is still added.
                    If matchres.Count <> 0 Then
                        bfList.ph_id = matchres(0)
                        bfList.link = "http://img3.douban.com/view/photo/photo/public/" & bfList.ph_id
                    End If
                    matchres = objAnalyze.strMatchList(pat_dec, strA)
                    If matchres.Count <> 0 Then
                        bfList.dec = matchres(0)
                    Else
                        bfList.dec = ""
                    End If
                    phList.Add(bfList)
                Next
            End If

            ' Second pass for the empty-title anchors; these items always get an empty dec.
            MatchList = objAnalyze.strMatchList(pat4, strWebCode)
            Dim strAA As String
            For Each strAA In MatchList
                Dim bfList As New douban
                Dim matchres() As String = objAnalyze.strMatchList(pat_link, strAA)
                If matchres.Count <> 0 Then
                    bfList.ph_id = matchres(0)
                    bfList.link = "http://img3.douban.com/view/photo/photo/public/" & bfList.ph_id
                End If
                bfList.dec = ""
                phList.Add(bfList)
            Next

            ' Duplicates are decided by doubanComparer, and Distinct keeps the first occurrence of
            ' each, so a titled item found earlier wins over the same photo found later.
            phList = phList.Distinct(New doubanComparer).ToList  '去重

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Same two-pass scheme as GetPhotoListAlbum, but each match also carries the uploader, which
    ''' is stored in Author.
    ''' </summary>
    Public Sub GetPhotoListOL(ByVal strAlbumLink As String)
        Dim pat_link As String = "(?<=thumb\b\057public\b\057)\x70\d+\056jpg\b"
        Dim pat_dec = "(?<=title\b\075\042).*?(?=\042)"
        ' Author gets the lazily matched text after the people marker through the next delimiter,
        ' so the stored value includes that trailing delimiter.
        Dim pat_author = "(?<=people\b\057).*?\057"

        ' The trailing [^^]*? runs lazily over any characters except a caret, newlines included,
        ' up to the closing div tag, so the author link that follows the image is part of each
        ' match.
        Dim pat3 As String = "(?i)<a\b.*(?:(?!\btitle\b).)+title\s*=\s*[""""" & " ']([^""""" & "']+)[^>]*>\s*<img\b(?:(?!src).)*src\s*=\s*[""""" & "']((?:https?|ftp)://[-a-z\d.]+(?:/[-a-z\d+&@#/%=~_|!:,.;]*)?)[^^]*?\057div\b"

        Dim pat4 As String = "(?i)<a\b.*(?:(?!\btitle\b).)+title\s*=\s*[""""" & " '][""""" & "'][^>]*>\s*<img\b(?:(?!src).)*src\s*=\s*[""""" & "']((?:https?|ftp)://[-a-z\d.]+(?:/[-a-z\d+&@#/%=~_|!:,.;]*)?)[^^]*?\057div\b"
        Try
            GetWebCode(strAlbumLink)
            strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
            strAlbumName = strAlbumName.Trim  '删掉空格
            Dim MatchList() As String = objAnalyze.strMatchList(pat3, strWebCode)
            If MatchList.Count = 0 Then
                '未获取到有效图片内容，转下一个正则式
            Else
                Dim strA As String
                For Each strA In MatchList
                    Dim bfList As New douban
                    Dim matchres() As String = objAnalyze.strMatchList(pat_link, strA)
                    If matchres.Count <> 0 Then
                        bfList.ph_id = matchres(0)
                        bfList.link = "http://img3.douban.com/view/photo/photo/public/" & bfList.ph_id
                    End If
                    matchres = objAnalyze.strMatchList(pat_dec, strA)
                    If matchres.Count <> 0 Then
                        bfList.dec = matchres(0)
                    Else
                        bfList.dec = ""
                    End If
                    matchres = objAnalyze.strMatchList(pat_author, strA)
                    If matchres.Count <> 0 Then
                        bfList.Author = matchres(0)
                    Else
                        bfList.Author = ""
                    End If

                    phList.Add(bfList)
                Next
            End If

            MatchList = objAnalyze.strMatchList(pat4, strWebCode)
            Dim strAA As String
            For Each strAA In MatchList
                Dim bfList As New douban
                Dim matchres() As String = objAnalyze.strMatchList(pat_link, strAA)
                If matchres.Count <> 0 Then
                    bfList.ph_id = matchres(0)
                    bfList.link = "http://img3.douban.com/view/photo/photo/public/" & bfList.ph_id
                End If
                bfList.dec = ""
                matchres = objAnalyze.strMatchList(pat_author, strAA)
                If matchres.Count <> 0 Then
                    bfList.Author = matchres(0)
                Else
                    bfList.Author = ""
                End If
                phList.Add(bfList)
            Next

            phList = phList.Distinct(New doubanComparer).ToList  '去重
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cover-list variant: each cover block yields one item, with its link from the thumbnail and
    ''' dec from the trimmed name text; there is no separate pass for untitled entries.
    ''' </summary>
    Public Sub GetPhotoListMC(ByVal strAlbumLink As String)
        Dim pat_link As String = "(?<=thumb\b\057public\b\057)\x70\d+\056jpg\b"
        Dim pat_dec = "(?<=name\b\042\076)[^\x5e]+?(?=\074)"
        ' pat_cov spans from a cover marker across the div to the end of its list item, so each
        ' match holds one photo's thumbnail and name.
        Dim pat_cov = "cover\b.*div\b[^\x5e]+?li\b\076"

        Try
            GetWebCode(strAlbumLink)
            strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
            strAlbumName = strAlbumName.Trim  '删掉空格

            Dim MatchList() As String = objAnalyze.strMatchList(pat_cov, strWebCode)
            Dim strA As String
            For Each strA In MatchList
                Dim bfList As New douban
                Dim matchres() As String = objAnalyze.strMatchList(pat_link, strA)
                If matchres.Count <> 0 Then
                    bfList.ph_id = matchres(0)
                    bfList.link = "http://img3.douban.com/view/photo/photo/public/" & bfList.ph_id
                End If
                matchres = objAnalyze.strMatchList(pat_dec, strA)
                If matchres.Count <> 0 Then
                    bfList.dec = matchres(0)
                    bfList.dec = bfList.dec.Trim
                Else
                    bfList.dec = ""
                End If
                phList.Add(bfList)
            Next
            phList = phList.Distinct(New doubanComparer).ToList  '去重
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

	''' <summary>
	''' Single-page layout: fills strPhotoList with full-size image URLs and sets the nPhotos
	''' property; phList is not used here.
	''' </summary>
	Public Sub GetPhotoListTaipingyang(ByVal strAlbumLink As String)
        Dim pat As String = "http\b\072\057\057.*pconline\b\056com\b\056cn\b.*mthumb\b\056jpg\b"

        Try

            Using objGetSourceCode As New GetWebSourceCode
                strWebCode = objGetSourceCode.GetHtml(strAlbumLink)
                ' A response of exactly one space counts as no data; the method shows a message
                ' and returns, leaving strPhotoList and nPhotos as they were.
                If strWebCode = " " Then
                    MessageBox.Show("Sorry, 网站未返回数据")
                    Exit Sub
                End If
                strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
                strAlbumName = strAlbumName.Trim  '删掉空格
                ' Removes the site suffix from the page title so only the album name remains.
                strAlbumName = strAlbumName.Replace("_太平洋电脑网摄影部落", "")
                Dim MatchResults() As String = objAnalyze.strMatchList(pat, strWebCode) '第一次匹配图片的结果

                '第一次正则匹配，获取的 DATA-SRC 真实地址，是PH地址，原图是JP，故再进行字符串替换
                strPhotoList = MatchResults

                Dim i As Integer
                For i = 0 To strPhotoList.Count - 1
                    ' Turns each thumbnail URL into the full image URL by deleting _mthumb, so
                    ' name_mthumb.jpg becomes name.jpg.
                    strPhotoList(i) = strPhotoList(i).Replace("_mthumb", "")
                Next

                ' For example, 3 matches give UBound 2 and a count of 3, and an empty match array
                ' gives -1 + 1 = 0.
                nPhotos = UBound(strPhotoList) + 1
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message) '到外层窗体捕获错误
        End Try
    End Sub
	
	''' <summary>
	''' Single-page layout like GetPhotoListTaipingyang, except that the page is always decoded as
	''' GBK, so charset detection is skipped, and the URLs are used as matched.
	''' </summary>
	Public Sub GetPhotoList163pp(ByVal strAlbumLink As String)
        ' Captures each lazy-load source attribute value from its http start to the first jpg that
        ' follows.
        Dim pat As String = "(?<=data\b\055lazyload\b\055src\b\075\042)http\b.*?jpg\b"

        Try

            Using objGetSourceCode As New GetWebSourceCode
                strWebCode = objGetSourceCode.GetHtml(strAlbumLink, System.Text.Encoding.GetEncoding("gbk"))

                If strWebCode = " " Then
                    MessageBox.Show("Sorry, 网站未返回数据")
                    Exit Sub
                End If
                strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
                strAlbumName = strAlbumName.Trim  '删掉空格
                strAlbumName = strAlbumName.Replace("_网易摄影", "")
                strPhotoList = objAnalyze.strMatchList(pat, strWebCode)
                nPhotos = UBound(strPhotoList) + 1
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message) '到外层窗体捕获错误
        End Try
    End Sub
	
    ''' <summary>
    ''' JSON board layout: reads the pin count, pages through the board 100 pins at a time using the
    ''' last pin id seen as the cursor, then turns every pin block in the accumulated text into a
    ''' pin entry in pinList.
    ''' </summary>
    Public Sub GetPhotoListHuaban(ByVal strAlbumLink As String)
        Dim pat_ID = "(?<=\042pins\b\042\072\x5b\x7b\042pin_id\b\042\072)\d+"
        Dim pat_pin_count = "(?<=\042pin_count\b\042\072)\d+"
        Dim pat_pin = "\042pin_id\042\072\d+.*?(?<=text_meta\b)"
        Dim pat_pin_id As String = "(?<=pin_id\b\042\072)\d+"
        Dim pat_key As String = "(?<=key\b\042\072\042).*?(?=\042)"
        Dim pat_type As String = "(?<=type\b\042\072\042image\b\057).*?(?=\042)"
        Dim pat_raw_text = "(?<=raw_text\b\042\072\042).*?(?=\042)"

        ' This local shadows the nPhotos property, so the property is not updated by this method.
        Dim nPhotos As Integer
        Dim pin_count, pin_str(), ph_id As String
        Dim pagen As Integer

        Try
            Using objGetSourceCode As New GetWebSourceCode
                strWebCode = objGetSourceCode.GetHtml(strAlbumLink)
                strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
                strAlbumName = strAlbumName.Trim  '删掉空格
                ' Indexing the first match throws when the page has no pin count, and that error
                ' is rethrown to the caller.
                pin_count = objAnalyze.strMatchList(pat_pin_count, strWebCode)(0)
                If pin_count = "0" Then
                    nPhotos = 0
                    Exit Sub
                End If
                ' The first pin id on the page is the starting cursor for the paged requests.
                ph_id = objAnalyze.strMatchList(pat_ID, strWebCode)(0)
                nPhotos = CInt(pin_count) '获取图片总数 
                ' For example, 250 pins give 250 \ 100 + 1 = 3 requests.
                pagen = nPhotos \ 100 + 1

                For i = 1 To pagen
                    ' Each response is appended to strWebCode, so the text keeps growing and all
                    ' pages are parsed together at the end.
                    strWebCode = strWebCode & objGetSourceCode.GetHtml(strAlbumLink & "?hdr01mbf&max=" & ph_id & "&limit=100") '每100个再请求一次
                    ' All pin blocks are re-extracted from the accumulated text, and the id in the
                    ' last block becomes the cursor for the next request; if no block is found,
                    ' UBound is -1 and the indexing throws.
                    pin_str = objAnalyze.strMatchList(pat_pin, strWebCode) '截取为包含单个图片的JSON文本块集合
                    ph_id = pin_str(UBound(pin_str)) '设置最大值
                    ph_id = objAnalyze.strMatchList(pat_pin_id, ph_id)(0)
                    System.Threading.Thread.Sleep(50)
                Next

                ' The first page and the paged responses can overlap, so the same pin may appear
                ' more than once here; pinComparer removes the repeats afterwards.
                pin_str = objAnalyze.strMatchList(pat_pin, strWebCode) '截取为包含单个图片的JSON文本块集合
                For Each p As String In pin_str
                    Dim pi As New pin
                    Dim str() As String
                    str = objAnalyze.strMatchList(pat_pin_id, p)
                    If str.Count <> 0 Then pi.pin_id = str(0)
                    str = objAnalyze.strMatchList(pat_type, p)
                    If str.Count <> 0 Then
                        pi.type = str(0)
                        ' Both jpeg spellings are normalised to jpg, and pins without an image
                        ' type also default to jpg.
                        If pi.type = "pjpeg" Or pi.type = "jpeg" Then pi.type = "jpg"
                    Else
                        pi.type = "jpg"
                    End If

                    str = objAnalyze.strMatchList(pat_key, p)
                    ' The image URL is the fixed image host plus the pin's key; pins without a key
                    ' keep the default link.
                    If str.Count <> 0 Then pi.link = "http://img.hb.aicdn.com/" & str(0)

                    str = objAnalyze.strMatchList(pat_raw_text, p)
                    If str.Count <> 0 Then pi.raw_text = str(0)

                    pinList.Add(pi)
                Next
                pinList = pinList.Distinct(New pinComparer).ToList '去重
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 搜索页，列出符合搜索条件的所有图片
    ''' </summary>
    Public Sub GetPhotoListHuabanFromSearch(ByVal strSearchLink As String)
        Dim pat_ID = "(?<=\042pins\b\042\072\x5b\x7b\042pin_id\b\042\072)\d+"
        Dim pat_pin_count = "(?<=\042pin_count\b\042\x5d\040\075\040)\d+"
        Dim pat_pin = "\042pin_id\042\072\d+.*?(?<=text_meta\b)"
        Dim pat_pin_id As String = "(?<=pin_id\b\042\072)\d+"
        Dim pat_key As String = "(?<=key\b\042\072\042).*?(?=\042)"
        Dim pat_type As String = "(?<=type\b\042\072\042image\b\057).*?(?=\042)"
        Dim pat_raw_text = "(?<=raw_text\b\042\072\042).*?(?=\042)"


        Dim nPhotos As Integer
        Dim pin_count, pin_str() As String
        Dim pagen As Integer

        Try
            Using objGetSourceCode As New GetWebSourceCode

                strWebCode = objGetSourceCode.GetHtml(strSearchLink)
                strAlbumName = objAnalyze.stringSplit("<title>", "</title>", strWebCode, 6) '获取专辑名称
                strAlbumName = strAlbumName.Trim  '删掉空格
                pin_count = objAnalyze.strMatchList(pat_pin_count, strWebCode)(0)
                ' A zero count only shows a message; processing continues, and CInt gives 0, so
                ' pagen = 1 and one request is still made.
                If pin_count = "0" Then
                    MessageBox.Show("该页无收集，请检查")
                End If
                nPhotos = CInt(pin_count) '获取图片总数 
                pagen = nPhotos \ 100 + 1

                For i = 1 To pagen
                    ' Pages are requested as 1 to pagen with 100 per page; the parameters start
                    ' with &, so strSearchLink is expected to already contain a query string.
                    strWebCode = strWebCode & objGetSourceCode.GetHtml(strSearchLink & "&page=" & i & "&per_page=100") '每100个再请求一次
                    System.Threading.Thread.Sleep(50)
                Next

                pin_str = objAnalyze.strMatchList(pat_pin, strWebCode) '截取为包含单个图片的JSON文本块集合
                For Each p As String In pin_str
                    Dim pi As New pin
                    Dim str() As String
                    str = objAnalyze.strMatchList(pat_pin_id, p)
                    If str.Count <> 0 Then pi.pin_id = str(0)
                    str = objAnalyze.strMatchList(pat_type, p)

                    If str.Count <> 0 Then
                        pi.type = str(0)
                        If pi.type = "pjpeg" Or pi.type = "jpeg" Then pi.type = "jpg"
                    Else
                        pi.type = "jpg"
                    End If

                    str = objAnalyze.strMatchList(pat_key, p)
                    If str.Count <> 0 Then pi.link = "http://img.hb.aicdn.com/" & str(0)

                    str = objAnalyze.strMatchList(pat_raw_text, p)
                    If str.Count <> 0 Then pi.raw_text = str(0)

                    pinList.Add(pi)
                Next
                ' Deduplication keeps the first occurrence according to pinComparer.
                pinList = pinList.Distinct(New pinComparer).ToList '去重
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean
    ''' <summary>
    ''' The instance holds nothing that needs releasing; Dispose only records that it ran, so it can
    ''' be called more than once.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
