' Collects album or board addresses from a user's page on two photo sites and leaves them in
' strAlbumList. For the first site, GetWebCode fetches the user page and GetPageListTPY derives
' the extra page addresses from it. Two thread-pool workers running GetWebCode2 then fetch those
' pages into per-worker slots, which are joined onto strWebCode after a WaitAll, and album links
' are matched across the combined HTML. For the second site, GetAlbumListHB pages through board
' ids, using the last id seen as the cursor for the next request. Instance fields carry HTML, page
' lists and wait handles between these steps and are overwritten by each call.
#Region "Imports"

Imports System.Threading

#End Region

Public Class GetAlbumList
    Implements IDisposable

    Private _nAlbums As Integer             '总相册数
    Property nAlbums As Integer
        Get
            Return _nAlbums
        End Get
        Set(ByVal value As Integer)
            _nAlbums = value
        End Set
    End Property

    Public strAlbumList() As String         '相簿列表

    Private strWebCode As String            '网页源代码
    ''' <summary>
    ''' Number of workers. strWebCodeArr is sized from this value once, when the instance is
    ''' created, so changing it later does not resize the slots.
    ''' </summary>
    Private nThreadNum As Integer = 2      '线程数
    ''' <summary>
    ''' Holds addresses for pages 2 onward only, so index 0 is page 2 and the list has nPages - 1
    ''' entries.
    ''' </summary>
    Private strPageList As New List(Of String)     '各页面地址列表
    Private _nPages As Integer              '总页数
    Property nPages As Integer
        Get
            Return _nPages
        End Get
        Set(ByVal value As Integer)
            _nPages = value
        End Set
    End Property
    ''' <summary>
    ''' One event per worker, in the same order as intTh, so worker n signals mhs(n - 1).
    ''' </summary>
    Private mhs As New List(Of ManualResetEvent)
    ''' <summary>
    ''' One HTML slot per worker; joining the slots in index order keeps the fetched pages in site
    ''' order.
    ''' </summary>
    Private strWebCodeArr(nThreadNum - 1) As String

    Private objAnalyze As New Analyze

#Region "太平洋图片"
#Region "抓取网页内所有相簿地址"

    ''' <summary>
    ''' Work-item argument: intTh is the 1-based worker number that selects a slice of strPageList,
    ''' and strPage is the page being fetched.
    ''' </summary>
    Private Structure sT
        Dim intTh As Integer
        Dim strPage As String
    End Structure

    '获取网页源代码
    Private Sub GetWebCode(ByVal strAlbumLink As String)
        Try
            Using objGetWebSource As New GetWebSourceCode
                strWebCode = objGetWebSource.GetHtml(strAlbumLink)
            End Using
            ' Must come after strWebCode is set, because the page count is read from the first
            ' page's HTML.
            strPageList = GetPageListTPY(strAlbumLink)              '获取当前相簿的各页面地址

            '抓取页面
            If nPages > 1 Then
                Dim X As sT
                Dim mh As ManualResetEvent
                ' Cleared so that the indexes of this call's events line up with intTh starting at
                ' 1.
                mhs.Clear()
                For i As Integer = 1 To nThreadNum
                    mh = New ManualResetEvent(False)
                    mhs.Add(mh)
                    X.intTh = i
                    ' X is a structure, so each call boxes its own copy and each worker sees the
                    ' intTh it was queued with.
                    ThreadPool.QueueUserWorkItem(AddressOf Me.GetWebCode2, X)
                Next
                ' Blocks until every worker has stored its slot, so the loop below never reads an
                ' unfinished slot.
                WaitHandle.WaitAll(mhs.ToArray)
                For j As Integer = 0 To nThreadNum - 1
                    strWebCode &= strWebCodeArr(j)
                Next
            End If

        Catch ex As Exception
            ' Only the message is carried over; the original exception type and stack trace are
            ' not kept.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    '获取相簿的各页面地址
    Private Function GetPageListTPY(ByVal strLink As String) As List(Of String)
        Dim strPattern As String = "(?<=pconline_page\b.*?)\d+(?=\074.*?next)"              '当前相簿总页数正则表达式
        Dim listPage As New List(Of String)         '相簿页地址列表
        Dim strCount() As String                    '相簿总页码
        strCount = objAnalyze.strMatchList(strPattern, strWebCode)
        If strCount.Count > 0 Then
            ' The last matched number is taken as the total page count. With no match the count is
            ' 0, the returned list is empty and GetWebCode fetches nothing more.
            nPages = CInt(strCount(strCount.Count - 1))       '生成总页数
        Else
            nPages = 0
        End If
        '生成各页面地址，存入列表
        For i As Integer = 2 To nPages
            ' Page i comes from inserting "_p" and i after "myphoto"; with nPages = 3 the list
            ' gets the p2 and p3 addresses.
            Dim string_link As String = strLink.Replace("myphoto", "myphoto_p" & i)       'strLink:相簿地址 string_link:各页面地址
            listPage.Add(string_link)
        Next
        Return listPage   '返回相簿各页面地址列表
    End Function

    Private Function GetWebCode2(ByVal stInfo As sT) As String
        Dim strWebCode As String = Nothing
        ' Pages are split evenly, and the last worker takes the remainder. With nPages = 6 there
        ' are five extra pages and intPageN = 2, so worker 1 fetches indexes 0 to 1 and worker 2
        ' fetches 2 to 4. With nPages = 2, intPageN is 0, worker 1's loop is empty and worker 2
        ' fetches index 0.
        Dim intPageN As Integer = (_nPages - 1) \ nThreadNum
        If stInfo.intTh <> nThreadNum Then
            For i As Integer = intPageN * (stInfo.intTh - 1) To intPageN * stInfo.intTh - 1
                Using objGetWebSource As New GetWebSourceCode
                    stInfo.strPage = strPageList(i)
                    strWebCode += objGetWebSource.GetHtml(stInfo.strPage)
                End Using
                ' Pauses 100 ms at indexes 0, 5, 10 and so on to space out requests.
                If i Mod 5 = 0 Then
                    Thread.Sleep(100)
                End If
            Next
        Else
            ' The last worker runs to the final index, nPages - 2, picking up the pages left over
            ' by the integer division.
            For i As Integer = intPageN * (stInfo.intTh - 1) To _nPages - 2
                stInfo.strPage = strPageList(i)
                Using objGetWebSource As New GetWebSourceCode
                    strWebCode += objGetWebSource.GetHtml(stInfo.strPage)
                End Using
                If i Mod 5 = 0 Then
                    Thread.Sleep(100)
                End If
            Next
        End If
        ' The slot is written before the event is set, so the waiting thread finds the text once
        ' WaitAll returns.
        strWebCodeArr(stInfo.intTh - 1) = strWebCode
        mhs(stInfo.intTh - 1).Set()
        Return strWebCode
    End Function

#End Region
    '单个相簿列表获取
    Public Sub GetAlbumListTaipingyang(ByVal strUserLink As String)
        Dim strPattern As String = "http\b.*photo\b\057\d+\056html\b"       '单个用户主页内所有相簿地址的正则表达式
        Dim albumLinks() As String                                          '相簿地址集合
        Try
            GetWebCode(strUserLink)  '获取网页源代码
            If strWebCode = " " Then
                MessageBox.Show("Sorry, 网站未返回数据")
                Return
            End If
            ' Matches across the first page plus every extra page the workers fetched.
            albumLinks = objAnalyze.strMatchList(strPattern, strWebCode)    '相簿地址集合
            '生成用户主页内所有相簿地址集合
            ' Duplicates are removed. With no match, strAlbumList is empty.
            strAlbumList = albumLinks.Distinct.ToArray
            For i As Integer = 0 To strAlbumList.Count - 1     '将获取到的相簿地址转换为相簿地址列表页地址
                ' Turns each album address into its list-page address.
                strAlbumList(i) = strAlbumList(i).Replace("photo/", "photo/list_")
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    '获取花瓣网画板列表
    Public Sub GetAlbumListHB(ByVal strUserLink As String)
        Dim str_name As String = "(?<=board_id\b\042\072)\d+"
        Dim str_counts As String = "(?<=board_count\b\042\072)\d+"
        Dim album_arr() As String
        Dim intCount, pages As Integer
        Dim lastName As String
        Try
            Using GetWebSource As New GetWebSourceCode
                strWebCode = GetWebSource.GetHtml(strUserLink)
                '获取画板数
                intCount = CInt(objAnalyze.strMatchList(str_counts, strWebCode)(0))
                '无画板则返回
                If intCount = "0" Then
                    MessageBox.Show("该页无画板，请检查")
                    Exit Sub
                End If
                '获取小foot
                lastName = objAnalyze.strMatchList(str_name, strWebCode)(0)  'lastName:用于换页
                ' One request per 100 boards, plus one; for 250 boards, 250 \ 100 + 1 = 3
                ' requests.
                pages = intCount \ 100 + 1       '加载页数
                For i As Integer = 1 To pages
                    ' Each response is appended. max carries the id cursor from the previous
                    ' batch, and limit asks for 100 boards per request.
                    strWebCode &= GetWebSource.GetHtml(strUserLink & "?hdr01mbf&max=" & lastName & "&limit=100")
                    '抓取小foot
                    album_arr = objAnalyze.strMatchList(str_name, strWebCode)
                    ' The last id matched in the accumulated text becomes the cursor for the next
                    ' request.
                    lastName = album_arr(UBound(album_arr))
                    Thread.Sleep(50)
                Next
                ' Re-matches all accumulated HTML, first page included, and drops ids that repeat
                ' across overlapping responses.
                album_arr = objAnalyze.strMatchList(str_name, strWebCode).Distinct.ToArray  'album_arr:经处理后的画板名称
                ReDim strAlbumList(album_arr.Count - 1)
                For i As Integer = 0 To album_arr.Count - 1
                    ' Builds each board's address from its id.
                    strAlbumList(i) = "http://huaban.com/boards/" & album_arr(i) & "/"
                Next
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

#Region "IDisposable Support"
    Dim disposedValue As Boolean ' 检测冗余的调用

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' No resources are held, so only the flag is recorded.
        Me.disposedValue = True
    End Sub

    ' VB 添加此代码是为了正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
