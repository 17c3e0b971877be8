' Stand-in for the web sites DouP reads (www.baidu.com, douban and img3.douban.com, pconline,
' pp.163.com, huaban and img.hb.aicdn.com). Start: mono SiteStub.exe PORT [DATAFILE]; then point
' DouP's http_proxy at http://127.0.0.1:PORT/. Every answer is rendered from sites.txt.
Module Program

    Sub Main(ByVal args As String())
        Dim dataFile As String = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sites.txt"))
        Dim server As New SiteServer(dataFile)
        server.Start(CInt(args(0)))
        Console.WriteLine("SiteStub on http://127.0.0.1:" & args(0) & "/ ; Ctrl+C to stop")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
