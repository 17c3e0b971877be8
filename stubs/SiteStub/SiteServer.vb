' Stand-in for the web sites DouP reads. It answers proxied HTTP requests as each site would, with
' pages and images rendered from the albums, boards and searches listed in sites.txt; paging is
' computed from the counts. Anything it does not know answers 404.
Imports System.Drawing
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>A photo or pin of the data file.</summary>
Public Class SitePhoto
    Public Id As String
    Public Type As String
    Public Large As Boolean
    Public Author As String
    Public Caption As String
End Class

''' <summary>An album, board or search of the data file, with its photos in the site's order.</summary>
Public Class SiteAlbum
    Public Kind As String
    Public Key As String
    Public Owner As String
    Public Title As String
    Public Photos As New List(Of SitePhoto)
End Class

Public Class SiteServer
    Public ReadOnly Albums As New List(Of SiteAlbum)
    Private listener As HttpListener

    Public Sub New(ByVal dataFile As String)
        For Each line As String In IO.File.ReadAllLines(dataFile, Encoding.UTF8)
            Dim f() As String = line.Split("|"c)
            If f(0) = "album" Then
                Albums.Add(New SiteAlbum With {.Kind = f(1), .Key = f(2), .Owner = f(3), .Title = f(4)})
            ElseIf f(0) = "photo" Then
                Albums.Last.Photos.Add(New SitePhoto With {.Id = f(1), .Type = f(2), .Large = (f(3) = "large"), .Author = f(4), .Caption = f(5)})
            End If
        Next
    End Sub

    ''' <summary>Listens as an HTTP proxy: requests arrive with the site's host in their address.</summary>
    Public Sub Start(ByVal port As Integer)
        listener = New HttpListener
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Dim t As New Threading.Thread(AddressOf Listen)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Listen()
        Try
            Do
                Dim ctx As HttpListenerContext = listener.GetContext()
                Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(ctx))
            Loop
        Catch ex As Exception
            ' The listener was closed.
        End Try
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim body As Byte() = Render(ctx.Request.Url, ctx.Response)
        If body Is Nothing Then
            ctx.Response.StatusCode = 404
            body = Encoding.ASCII.GetBytes("404 Not Found")
        End If
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub

    Private Function Render(ByVal url As Uri, ByVal response As HttpListenerResponse) As Byte()
        Dim host As String = url.Host
        Dim path As String = url.AbsolutePath
        response.ContentType = "text/html"
        ' Only this host gets a fixed one-line page holding just a title, where the real site
        ' answers with a full home page.
        If host = "www.baidu.com" Then Return Encoding.UTF8.GetBytes("<html><title>百度一下</title></html>")
        If host.StartsWith("img") Then Return Picture(url, response)

        ' An address that does not match its pattern gives an empty key, which names no album.
        Dim a As SiteAlbum
        If host.EndsWith("douban.com") Then
            Dim m As Match = Regex.Match(path, "^/(photos/album|online|celebrity|musician)/(\d+)/")
            a = Find(If(m.Groups(1).Value = "photos/album", "douban", m.Groups(1).Value), m.Groups(2).Value)
            If a IsNot Nothing Then Return Encoding.UTF8.GetBytes(DoubanPage(a, Val(Query(url, "start"))))
        ElseIf host.EndsWith("pconline.com.cn") Then
            a = Find("pconline", Regex.Match(path, "^/photo/list_(\d+)\.html$").Groups(1).Value)
            If a IsNot Nothing Then Return Encoding.GetEncoding("gb2312").GetBytes(PconlineAlbum(a))
            Dim m As Match = Regex.Match(path, "^/(\w+)/myphoto(?:_p(\d+))?\.html$")
            If m.Success Then Return Encoding.GetEncoding("gb2312").GetBytes(PconlineUser(m.Groups(1).Value, CInt(Val(m.Groups(2).Value))))
        ElseIf host = "pp.163.com" Then
            a = Find("163", Regex.Match(path, "^/\w+/pp/(\d+)\.html$").Groups(1).Value)
            If a IsNot Nothing Then Return Encoding.GetEncoding("gbk").GetBytes(Album163(a))
        ElseIf host = "huaban.com" Then
            Dim limit As Integer = If(Query(url, "limit") = "", 100, CInt(Query(url, "limit")))
            a = Find("board", Regex.Match(path, "^/boards/(\d+)/$").Groups(1).Value)
            If a IsNot Nothing Then Return Encoding.UTF8.GetBytes(Board(a, Query(url, "max"), limit))
            If path = "/search/" Then
                a = Find("search", Query(url, "q"))
                If a IsNot Nothing Then Return Encoding.UTF8.GetBytes(Search(a, CInt(Val(Query(url, "page"))), CInt(Val(Query(url, "per_page")))))
                Return Nothing
            End If
            Dim m As Match = Regex.Match(path, "^/(\w+)/$")
            If m.Success Then Return Encoding.UTF8.GetBytes(HuabanUser(m.Groups(1).Value, Query(url, "max"), limit))
        End If
        Return Nothing
    End Function

    Private Function Find(ByVal kind As String, ByVal key As String) As SiteAlbum
        Return Albums.FirstOrDefault(Function(a) a.Kind = kind AndAlso a.Key = key)
    End Function

    ''' <summary>A query parameter, decoded; empty when absent.</summary>
    Private Shared Function Query(ByVal url As Uri, ByVal name As String) As String
        Return Uri.UnescapeDataString(Regex.Match(url.Query, "[?&]" & name & "=([^&]*)").Groups(1).Value)
    End Function

    ''' <summary>The items after the one whose id is max, as a "max" request pages them.</summary>
    Private Shared Function After(Of T)(ByVal items As IEnumerable(Of T), ByVal id As Func(Of T, String), ByVal max As String, ByVal limit As Integer) As IEnumerable(Of T)
        Return items.SkipWhile(Function(x) id(x) <> max).Skip(1).Take(limit)
    End Function

    ' Douban: 18 photos a page, 40 for a celebrity or musician, paged by ?start=.
    Private Function DoubanPage(ByVal a As SiteAlbum, ByVal start As Integer) As String
        Dim size As Integer = If(a.Kind = "celebrity" OrElse a.Kind = "musician", 40, 18)
        Dim sb As New StringBuilder
        sb.AppendLine("<!DOCTYPE html>").AppendLine("<html><head><meta charset=""utf-8"">")
        sb.AppendLine("<title>").AppendLine("    " & a.Title).AppendLine("</title></head><body>")
        If a.Kind = "musician" Then
            sb.AppendLine("<h2>最新照片 <span class=""pl"">" & a.Photos.Count & "张</span></h2>")
        Else
            sb.AppendLine("<div class=""info""><span class=""count"">(共" & a.Photos.Count & "张)</span></div>")
        End If
        For Each p As SitePhoto In a.Photos.Skip(start).Take(size)
            Dim link As String = "<a href=""http://www.douban.com/photos/photo/" & p.Id & "/"" class=""photolst_photo"" title=""" & p.Caption & """>"
            Dim img As String = "<img src=""http://img3.douban.com/view/photo/thumb/public/p" & p.Id & ".jpg"" /></a>"
            Select Case a.Kind
                Case "douban"
                    sb.AppendLine(link & img)
                Case "online"
                    sb.AppendLine("<div class=""photo-item"">").AppendLine(link & img)
                    If p.Author <> "" Then sb.AppendLine("<span>by <a href=""http://www.douban.com/people/" & p.Author & "/"">" & p.Author & "</a></span>")
                    sb.AppendLine("</div>")
                Case Else
                    sb.AppendLine("<li>").AppendLine("<div class=""cover""><a href=""http://www.douban.com/photos/photo/" & p.Id & "/"">" & img & "</div>")
                    sb.AppendLine("<div class=""name"">" & p.Caption & "</div>").AppendLine("</li>")
            End Select
        Next
        Return sb.AppendLine("</body></html>").ToString
    End Function

    ' pconline: an album's list page, and a user's pages of 4 albums with the pconline_page pager.
    Private Function PconlineAlbum(ByVal a As SiteAlbum) As String
        Dim sb As New StringBuilder
        sb.AppendLine("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=gb2312"" />")
        sb.AppendLine("<title>" & a.Title & "_太平洋电脑网摄影部落</title></head><body><ul>")
        For Each p As SitePhoto In a.Photos
            sb.AppendLine("<li><img src=""http://img.pconline.com.cn/images/photo/" & p.Id & "_mthumb.jpg"" /></li>")
        Next
        Return sb.AppendLine("</ul></body></html>").ToString
    End Function

    Private Function PconlineUser(ByVal user As String, ByVal page As Integer) As String
        Dim mine As List(Of SiteAlbum) = Albums.Where(Function(a) a.Kind = "pconline" AndAlso a.Owner = user).ToList
        Dim pages As Integer = (mine.Count + 3) \ 4
        page = Math.Max(page, 1)
        Dim sb As New StringBuilder
        sb.AppendLine("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=gb2312"" />")
        sb.AppendLine("<title>" & user & "的作品_太平洋电脑网摄影部落</title></head><body>")
        For Each a As SiteAlbum In mine.Skip(4 * (page - 1)).Take(4)
            sb.AppendLine("<div class=""album""><a href=""http://dp.pconline.com.cn/photo/" & a.Key & ".html"">" & a.Title & "</a></div>")
        Next
        If pages > 1 Then
            sb.Append("<div class=""pconline_page"">")
            For i As Integer = 1 To pages
                sb.Append("<a href=""myphoto" & If(i = 1, "", "_p" & i) & ".html"">" & i & "</a>")
            Next
            If page < pages Then sb.Append("<a class=""next"" href=""myphoto_p" & (page + 1) & ".html"">下一页</a>")
            sb.AppendLine("</div>")
        End If
        Return sb.AppendLine("</body></html>").ToString
    End Function

    ' pp.163.com: one page, in GBK, with lazily loaded images.
    Private Function Album163(ByVal a As SiteAlbum) As String
        Dim sb As New StringBuilder
        sb.AppendLine("<html><head><meta charset=""gbk"" /><title>" & a.Title & "_网易摄影</title></head><body>")
        For Each p As SitePhoto In a.Photos
            sb.AppendLine("<img class=""z-tag"" data-lazyload-src=""http://img.ph.126.net/photo/" & p.Id & ".jpg"" />")
        Next
        Return sb.AppendLine("</body></html>").ToString
    End Function

    ' huaban: pins as JSON, the first 20 in the page, the rest by max and limit, or by page and per_page.
    Private Shared Function PinsJson(ByVal pins As IEnumerable(Of SitePhoto)) As String
        Return "[" & String.Join(",", pins.Select(Function(p) "{""pin_id"":" & p.Id & ",""file"":{""key"":""hb" & p.Id & """,""type"":""image/" & p.Type & """},""raw_text"":""" & p.Caption & """,""text_meta"":{}}")) & "]"
    End Function

    Private Shared Function HuabanPage(ByVal title As String, ByVal script As String) As String
        Return "<!DOCTYPE html>" & vbLf & "<html><head><meta charset=""utf-8""><title>" & title & "</title></head><body>" & vbLf &
            "<script>" & vbLf & script & vbLf & "</script>" & vbLf & "</body></html>" & vbLf
    End Function

    Private Function Board(ByVal a As SiteAlbum, ByVal max As String, ByVal limit As Integer) As String
        If max <> "" Then Return "{""pins"":" & PinsJson(After(a.Photos, Function(p) p.Id, max, limit)) & "}"
        Return HuabanPage(a.Title & "_花瓣", "app.page[""board""] = {""board_id"":" & a.Key & ",""title"":""" & a.Title & """,""pin_count"":" & a.Photos.Count & ",""pins"":" & PinsJson(a.Photos.Take(20)) & "};")
    End Function

    Private Function Search(ByVal a As SiteAlbum, ByVal page As Integer, ByVal perPage As Integer) As String
        If page > 0 Then Return "{""pins"":" & PinsJson(a.Photos.Skip((page - 1) * perPage).Take(perPage)) & "}"
        Return HuabanPage(a.Title, "app.page[""pin_count""] = " & a.Photos.Count & ";" & vbLf & "app.page[""pins""] = " & PinsJson(a.Photos.Take(20)) & ";")
    End Function

    Private Function HuabanUser(ByVal user As String, ByVal max As String, ByVal limit As Integer) As String
        Dim boards As List(Of SiteAlbum) = Albums.Where(Function(a) a.Kind = "board" AndAlso a.Owner = user).ToList
        Dim json As Func(Of IEnumerable(Of SiteAlbum), String) = Function(bs) "[" & String.Join(",", bs.Select(Function(b) "{""board_id"":" & b.Key & ",""title"":""" & b.Title & """,""pin_count"":" & b.Photos.Count & "}")) & "]"
        If max <> "" Then Return "{""boards"":" & json(After(boards, Function(b) b.Key, max, limit)) & "}"
        Return HuabanPage(user & "的画板_花瓣", "app.page[""user""] = {""username"":""" & user & """,""board_count"":" & boards.Count & ",""boards"":" & json(boards.Take(2)) & "};")
    End Function

    ' Images: a small picture of its own colour for every photo, larger for the large and raw
    ' copies; a large copy answers 404 where the data has none.
    Private Function Picture(ByVal url As Uri, ByVal response As HttpListenerResponse) As Byte()
        Dim id As String = Regex.Match(url.Segments.Last, "\d+").Value
        Dim p As SitePhoto = Albums.SelectMany(Function(a) a.Photos).FirstOrDefault(Function(x) x.Id = id)
        Dim copy As String = Regex.Match(url.AbsolutePath, "/(large|raw|thumb)/|_mthumb").Value.Trim("/"c, "_"c)
        If p Is Nothing OrElse (copy = "large" AndAlso Not p.Large) Then Return Nothing
        response.ContentType = "image/" & p.Type
        Return Image(p, copy)
    End Function

    ''' <summary>The bytes of a photo's copy: photo (""), thumb, mthumb, large or raw.</summary>
    Public Shared Function Image(ByVal p As SitePhoto, ByVal copy As String) As Byte()
        ' Every copy is a plain square of one colour taken from the photo id, 4, 8, 16 or 24
        ' pixels wide by copy, where the real sites serve the photographs themselves.
        Dim side As Integer = If(copy = "large", 16, If(copy = "raw", 24, If(copy.EndsWith("thumb"), 4, 8)))
        Dim n As Long = CLng(p.Id) * 2654435761L Mod 16777216L
        Using bmp As New Bitmap(side, side), g As Graphics = Graphics.FromImage(bmp), ms As New IO.MemoryStream
            g.Clear(Color.FromArgb(255, CInt(n >> 16), CInt((n >> 8) And 255), CInt(n And 255)))
            Dim format As Imaging.ImageFormat = If(p.Type = "png", Imaging.ImageFormat.Png, If(p.Type = "gif", Imaging.ImageFormat.Gif, Imaging.ImageFormat.Jpeg))
            bmp.Save(ms, format)
            Return ms.ToArray
        End Using
    End Function

End Class
