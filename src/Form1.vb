Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Management
Imports System.Threading
Imports System.Threading.Thread
Imports System.Threading.ThreadPool
Imports System.ComponentModel

Public Class Form1
    Dim bFirstLoad As Boolean = False
    Dim strVerison As String = ""
    Dim bSaveInOneFolder As Boolean
    Private highestPercentageReached As Integer = 0
    Dim strAlbumLink As New List(Of String)
    Dim strUserLink As New List(Of String)
    Dim strAlbumName As String
    Dim strPhotoList As String() = New String() {} '照片数组下载列表
    Dim strPhotoDec As IList(Of String)
    Dim strSavePath As String '保存路径
    Dim count As Integer = 0
    Dim total As Integer = 0
    Dim nThreadNum As Integer = 5 '线程数
    Dim nDealed(nThreadNum) As Integer '已下载数
    Dim bFinish(nThreadNum) As Boolean '完成标识
    Dim bCanceled As Boolean = False '取消标识

    Dim b163pp As Boolean = False
    Dim bRenren As Boolean = False
    Dim bDouban As Boolean = False
    Dim bTaipingyang As Boolean = False
    Dim bTaipingyangUserAlbum As Boolean = False
    Dim bHuabanUserAlbum As Boolean = False
    Dim bHuabanSearch As Boolean = False
    Dim bHuaban As Boolean = False
    Dim strDoubanPt As String = "http://img3.douban.com/view/photo/photo/public/"
    Dim strDoubanRawPt As String = "http://img3.douban.com/view/photo/raw/public/"
    Dim strDoubanBPt As String = "http://img3.douban.com/view/photo/large/public/"
    Dim bCelOrMusician(-1) As Boolean
    Dim bOnline(-1) As Boolean
    Dim photos As New List(Of douban)
    Dim photosFailed As New List(Of String)
    Dim pins As New List(Of pin)

    Dim strPlHtml As String = ""
    Dim strHtml1 As String = "<!DOCTYPE html><html>" & vbNewLine & "<title>"
    Dim strHtml2 As String = "</title>" & vbNewLine & "<body bgcolor=""#C0C0C0""><div style=""margin:40px ; text-align:center;"">"
    Dim strHtml3 As String = "</div>" & vbNewLine & "</body>" & vbNewLine & "</html>"
    Dim strHtml As String = ""

    Dim strExtra2 = "bc2"
    Dim strExtra5 = "efghi5"
    Dim strExtra10 = "jklmn0"
    Dim key2 = "KEY2_PLACEHOLDER"
    Dim key5 = "KEY5_PLACEHOLDER"
    Dim key10 = "KEY10_PLACEHOLDER"
    Dim intVersion As Integer = 10 '版本控制，决定下载数，0为试用版500，2为标准版800，5为高级版1000，10及以上为专业版0（测试得出2000张下载10秒和下载50秒没有区别）
    Dim iPNoLimit As Integer = 500
    Dim iAlNoLimit As Integer = 5
    Dim bUserAllAlbum As Boolean = False

    Dim strLocation As String


    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If MessageBox.Show("确定退出？", "退出", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
            Dim strTotal As String = ""
            Dim strOLD As String = File.ReadAllText(strLocation & "\Doupi.ini")

            Dim strSaveOneFolder As String = "NO"
            If Me.cbOnefolder.Checked = True Then
                strSaveOneFolder = "YES"
            Else
                strSaveOneFolder = "NO"
            End If

            If strOLD.Contains("#save folder ") And strOLD.Contains("#SaveInOneFolder ") Then
                For Each line As String In File.ReadLines(strLocation & "\Doupi.ini")
                    If line.Contains("#save folder ") Then
                        strTotal = strTotal & vbNewLine & "#save folder " & Me.tSavePath.Text
                    ElseIf line.Contains("#SaveInOneFolder ") Then
                        strTotal = strTotal & vbNewLine & "#SaveInOneFolder " & strSaveOneFolder
                    ElseIf line.Contains("#Activate ") Then
                        strTotal = strTotal & line
                    End If
                Next
            ElseIf Not strOLD.Contains("#save folder ") And strOLD.Contains("#SaveInOneFolder ") Then
                strTotal = File.ReadAllText(strLocation & "\Doupi.ini") & vbNewLine & "#save folder " & Me.tSavePath.Text
            ElseIf strOLD.Contains("#save folder ") And Not strOLD.Contains("#SaveInOneFolder ") Then
                strTotal = File.ReadAllText(strLocation & "\Doupi.ini") & vbNewLine & "#SaveInOneFolder " & strSaveOneFolder
            Else
                strTotal = File.ReadAllText(strLocation & "\Doupi.ini") & vbNewLine & "#save folder " & Me.tSavePath.Text & vbNewLine & "#SaveInOneFolder " & strSaveOneFolder
            End If

            FileManage.WriteFile(strLocation & "\Doupi.ini", strTotal)
            e.Cancel = False
        Else
            e.Cancel = True '当为真时直接退出程序,反之不退出
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        btnDownload.Enabled = True
        resultLabel.Text = String.Empty
        iAlbum.Text = String.Empty
        strLocation = Environment.CurrentDirectory
        If Not File.Exists(strLocation & "\Doupi.ini") Then
            Try
                File.Create(strLocation & "\Doupi.ini").Close()
            Catch ex As Exception
                MessageBox.Show("无法在软件所在目录创建配置文件，请检查您的权限")
            End Try

        End If

        BackgroundWorker1.WorkerReportsProgress = True '允许consol更新进度，
        BackgroundWorker1.WorkerSupportsCancellation = True
        rbStandard.Checked = True

        Try
            '检查网络连接，网络不可用直接退出
            Dim wbREQ As WebRequest = WebRequest.Create("http://www.baidu.com")
            Dim wbRES As WebResponse = wbREQ.GetResponse()
            wbRES.Close()
        Catch ex As Exception
            MessageBox.Show("请检查您的网络连接")
            Application.Exit()
        End Try

        Me.MaximizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedSingle '禁止改变大小

        ProgressBar1.Hide()
        bFirstLoad = True

        CheckVersion()

    End Sub
    Private Sub CheckVersion()
        intVersion = 10
        iAlNoLimit = 0
        bUserAllAlbum = True
    End Sub
    '线程安全更新主窗体图片数
    Public Delegate Sub SetTextCallback(ByVal [text] As String)
    ' This method demonstrates a pattern for making thread-safe 
    ' calls on a Windows Forms control.  
    '
    ' If the calling thread is different than the thread that
    ' created the TextBox control, this method creates a 
    ' SetTextCallback and calls itself asynchronously using the 
    ' Invoke method.
    '
    ' If the calling thread is the same as the thread that created
    ' the TextBox control, the Text property is set directly. 

    Private Sub SetText(ByVal [text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.iAlbum.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.Invoke(d, New Object() {[text]})
        Else
            Me.iAlbum.Text = [text]
        End If
    End Sub

    Private Sub Download(ByVal worker As BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) '下载主线程
        Select Case intVersion
            Case 0
                iPNoLimit = 500
            Case 2
                iPNoLimit = 800
            Case 5
                iPNoLimit = 1000
            Case 10
                iPNoLimit = 0
        End Select

        Try


            If tSavePath.Text.Trim <> String.Empty And Directory.Exists(tSavePath.Text) Then
                strSavePath = tSavePath.Text
            Else
                strSavePath = "D:"
            End If

            '如果是太平洋相册批量下载，先对其处理先获取所有链接
            If bTaipingyangUserAlbum = True Then
                For x As Integer = 0 To strUserLink.Count - 1
                    Using pH As New GetAlbumList
                        pH.GetAlbumListTaipingyang(strUserLink.Item(x))
                        strAlbumLink.AddRange(pH.strAlbumList.ToList)
                    End Using
                Next
            End If
            '画板批量下载
            If bHuabanUserAlbum = True Then
                For x As Integer = 0 To strUserLink.Count - 1
                    Using pH As New GetAlbumList
                        pH.GetAlbumListHB(strUserLink.Item(x))
                        strAlbumLink.AddRange(pH.strAlbumList.ToList)
                    End Using
                Next
            End If

            '获取专辑列表后，保存下载链接备份
            Dim strList As String = ""
            For Each strLink As String In strAlbumLink
                strList = strList & strLink & vbNewLine
            Next
            FileManage.WriteFile(strSavePath & "\下载链接.txt", strList)

            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                photosFailed.Clear() '多次下载要全部清空No.1前一次余下的No.2从0起得值到前面去了
                '开始下载，在label1内报告信息
                SetText("第" & linkIndex + 1 & "个链接,分析中...")
                highestPercentageReached = 0
                worker.ReportProgress(0)
                Using gP As New GetPhotoList
                    '获取将下载的所有照片的链接
                    If bDouban = True Then

                        If bCelOrMusician(linkIndex) = False Then
                            If bOnline(linkIndex) = False Then
                                gP.GetPhotoListAlbum(strAlbumLink.Item(linkIndex)) '获取所有大图链接
                                SetText("第" & linkIndex + 1 & "个链接,下载中...")
                                photos = gP.phList
                                strAlbumName = gP.strAlbumName
                                count = photos.Count
                                total += count
                            Else
                                gP.GetPhotoListOL(strAlbumLink.Item(linkIndex)) '在线图片获取链接
                                SetText("第" & linkIndex + 1 & "个链接,下载中...")
                                photos = gP.phList
                                strAlbumName = gP.strAlbumName
                                count = photos.Count
                                total += count
                            End If
                        Else
                            gP.GetPhotoListMC(strAlbumLink.Item(linkIndex)) '获取所有明星链接
                            SetText("第" & linkIndex + 1 & "个链接,下载中...")
                            photos = gP.phList
                            strAlbumName = gP.strAlbumName
                            count = photos.Count
                            total += count

                        End If

                    End If
                    If bTaipingyang = True Then
                        gP.GetPhotoListTaipingyang(strAlbumLink.Item(linkIndex))
                        SetText("第" & linkIndex + 1 & "个链接,下载中...")
                        strPhotoList = gP.strPhotoList

                        strAlbumName = gP.strAlbumName
                        count = gP.nPhotos
                        total += count
                    End If
                    If b163pp = True Then
                        gP.GetPhotoList163pp(strAlbumLink.Item(linkIndex))
                        SetText("第" & linkIndex + 1 & "个链接,下载中...")
                        strPhotoList = gP.strPhotoList
                        strAlbumName = gP.strAlbumName
                        count = gP.nPhotos
                        total += count
                    End If
                    If bHuaban = True Or bHuabanUserAlbum = True Then
                        gP.GetPhotoListHuaban(strAlbumLink.Item(linkIndex))
                        SetText("第" & linkIndex + 1 & "个链接,下载中...")
                        pins = gP.pinList
                        strAlbumName = gP.strAlbumName
                        count = pins.Count
                        total += count
                    End If
                    If bHuabanSearch = True Then
                        gP.GetPhotoListHuabanFromSearch(strAlbumLink.Item(linkIndex))
                        SetText("第" & linkIndex + 1 & "个链接,下载中...")
                        pins = gP.pinList
                        strAlbumName = gP.strAlbumName
                        count = pins.Count
                        total += count
                    End If
                End Using

                If Not iPNoLimit = 0 Then
                    If count > iPNoLimit Then
                        MessageBox.Show("第" & linkIndex + 1 & "个链接图片数量超限，请获取激活码" & vbNewLine & "未激活限500张")
                        Exit For
                    End If
                End If

                If count = 0 Then
                    Continue For '如果，专辑为0，就跳过进行下一个专辑
                Else
                    '创建单个专辑的建立文件夹，并判断保存方式
                    strAlbumName = DeleteIlegalChar(strAlbumName)
                    If Not bSaveInOneFolder = True Then
                        If Not Directory.Exists(strSavePath & "\" & strAlbumName) Then
                            Directory.CreateDirectory(strSavePath & "\" & strAlbumName)
                        End If
                    End If
                    For idx As Integer = 0 To nThreadNum      '收到开始下载信号初始化bFinish为false必须在一个循环中，否则只能执行最后一个
                        bFinish(idx) = False
                    Next
                    '根据线程数开始下载
                    If bDouban = True Then
                        If rbStandard.Checked = True Then '标准或大图下载策略，用不同的线程数组，不能用两个循环，不然在循环内部不能访问不同的数组（一个索引且只能用数字）
                            For idx As Integer = 1 To nThreadNum
                                QueueUserWorkItem(New WaitCallback(AddressOf DownloadP), idx) '一定要用循环内的局部变量否则线程取得的都是相同的值
                            Next
                        ElseIf rbBigPhoto.Checked = True Then
                            If bCelOrMusician(linkIndex) = False Then '明星照普通照都能下大图的
                                For idx As Integer = 1 To nThreadNum
                                    QueueUserWorkItem(New WaitCallback(AddressOf DownloadBP), idx)
                                Next
                            Else
                                For idx As Integer = 1 To nThreadNum  '下载明星普通照，名人照的主图
                                    QueueUserWorkItem(New WaitCallback(AddressOf DownloadRawP), idx)
                                Next
                            End If
                        End If
                    ElseIf bTaipingyang = True Then
                        For idx As Integer = 1 To nThreadNum  '需要延迟的时间比较长，必须要有
                            QueueUserWorkItem(New WaitCallback(AddressOf DownloadPTaipingyang), idx)
                            Sleep(50)
                        Next
                    ElseIf b163pp = True Then
                        For idx As Integer = 1 To nThreadNum  '需要延迟的时间比较长，必须要有
                            QueueUserWorkItem(New WaitCallback(AddressOf DownloadP163pp), idx)
                            Sleep(50)
                        Next
                    ElseIf bHuaban = True Or bHuabanUserAlbum = True Or bHuabanSearch = True Then
                        For idx As Integer = 1 To nThreadNum
                            QueueUserWorkItem(New WaitCallback(AddressOf DownloadPHuaban), idx)
                        Next
                    End If
                    '计算下载进度并更新进度条和进度条值
                    Dim bAllFinish As Boolean = False
                    While bAllFinish = False
                        Dim bAllThreads As Boolean = True
                        For idx As Integer = 1 To nThreadNum
                            bAllThreads = bAllThreads And bFinish(idx - 1)
                        Next
                        bAllFinish = bAllThreads
                        If worker.CancellationPending Then
                            e.Cancel = True 'Indicate that the task was canceled.
                            bCanceled = True
                            Exit While
                        End If
                        Dim nPecent As Integer = 0
                        For idx As Integer = 1 To nThreadNum
                            nPecent += nDealed(idx - 1)
                        Next
                        If nPecent > count Then
                            nPecent = count
                        End If
                        Dim p As Integer = nPecent / CSng(count) * 100   '计算进度的百分比
                        If p > highestPercentageReached Then
                            highestPercentageReached = p
                            worker.ReportProgress(p)
                        End If
                        Sleep(1)    '暂停1ms不然不显示进度
                    End While

                    For idx As Integer = 0 To nThreadNum
                        nDealed(idx) = 0
                    Next
                    '写HTML
                    If bDouban = True Then
                        strPlHtml = ""
                        If bSaveInOneFolder = False Then
                            For r = 0 To count - 1
                                If Not photos(r).Author = "" Then
                                    strPlHtml = strPlHtml & "<b>" & photos(r).ph_id & _
                                        "</b>" & vbNewLine & "<br>" & vbNewLine & "<a href=""http://www.douban.com/people/" & photos(r).Author & "/""><img src=""" & photos(r).ph_id & _
                                        """/></a>" & vbNewLine & "<br>" & vbNewLine & photos(r).dec & vbNewLine & "<br>" & vbNewLine & "<br>" & vbNewLine
                                Else
                                    strPlHtml = strPlHtml & "<b>" & photos(r).ph_id & _
                                        "</b>" & vbNewLine & "<br>" & vbNewLine & "<img src=""" & photos(r).ph_id & _
                                            """/>" & vbNewLine & "<br>" & vbNewLine & photos(r).dec & vbNewLine & "<br>" & vbNewLine & "<br>" & vbNewLine
                                End If

                            Next
                            strHtml = strHtml1 & strAlbumName & strHtml2 & strPlHtml & strHtml3
                            Using sw As StreamWriter = New StreamWriter(strSavePath & "\" & strAlbumName & "\" & strAlbumName & ".html", False, Encoding.GetEncoding("gb2312"))
                                sw.Write(strHtml)
                                sw.Flush()
                                sw.Close()
                            End Using
                        Else
                            For r = 0 To count - 1
                                If Not photos(r).Author = "" Then
                                    strPlHtml = strPlHtml & "<b>" & strAlbumName & photos(r).ph_id & "</b>" & vbNewLine & "<br>" & vbNewLine & "<a href=""http://www.douban.com/people/" & photos(r).Author & "/""><img src=""" _
                                        & strAlbumName & photos(r).ph_id & """/></a>" & vbNewLine & "<br>" & vbNewLine & photos(r).dec & vbNewLine & "<br>" & vbNewLine & "<br>" & vbNewLine
                                Else
                                    strPlHtml = strPlHtml & "<b>" & strAlbumName & photos(r).ph_id & "</b>" & vbNewLine & "<br>" & vbNewLine & "<img src=""" _
                                                           & strAlbumName & photos(r).ph_id & _
                                                           """/>" & vbNewLine & "<br>" & vbNewLine & photos(r).dec & vbNewLine & "<br>" & vbNewLine & "<br>" & vbNewLine

                                End If
                            Next
                            strHtml = strHtml1 & strAlbumName & strHtml2 & strPlHtml & strHtml3
                            Using sw As StreamWriter = New StreamWriter(strSavePath & "\" & strAlbumName & ".html", False, Encoding.GetEncoding("gb2312"))
                                sw.Write(strHtml)
                                sw.Flush()
                                sw.Close()
                            End Using
                        End If

                    End If
                    If bHuaban = True Or bHuabanSearch = True Or bHuabanUserAlbum = True Then
                        strPlHtml = ""
                        If bSaveInOneFolder = False Then
                            For r = 0 To count - 1
                                strPlHtml = strPlHtml & "<b>" & (r + 1) & "." & pins(r).type & _
                                    "</b>" & vbNewLine & "<br>" & vbNewLine & "<img src=""" & (r + 1) & "." & pins(r).type & _
                                        """/>" & vbNewLine & "<br>" & vbNewLine & pins(r).raw_text & vbNewLine & "<br>" & vbNewLine & "<br>" & vbNewLine
                            Next
                            strHtml = strHtml1 & strAlbumName & strHtml2 & strPlHtml & strHtml3
                            Using sw As StreamWriter = New StreamWriter(strSavePath & "\" & strAlbumName & "\" & strAlbumName & ".html", False, Encoding.GetEncoding("gb2312"))
                                sw.Write(strHtml)
                                sw.Flush()
                                sw.Close()
                            End Using
                        Else
                            For r = 0 To count - 1
                                strPlHtml = strPlHtml & "<b>" & strAlbumName & (r + 1) & "." & pins(r).type & _
                                    "</b>" & vbNewLine & "<br>" & vbNewLine & "<img src=""" & strAlbumName & (r + 1) & "." & pins(r).type & _
                                        """/>" & vbNewLine & "<br>" & vbNewLine & pins(r).raw_text & vbNewLine & "<br>" & vbNewLine & "<br>" & vbNewLine
                            Next
                            strHtml = strHtml1 & strAlbumName & strHtml2 & strPlHtml & strHtml3
                            Using sw As StreamWriter = New StreamWriter(strSavePath & "\" & strAlbumName & ".html", False, Encoding.GetEncoding("gb2312"))
                                sw.Write(strHtml)
                                sw.Flush()
                                sw.Close()
                            End Using
                        End If

                    End If

                    '创建下载失败的log文件
                    If bSaveInOneFolder = False Then
                        Using writer As New StreamWriter(strSavePath & "\" & strAlbumName & "\" & "下载失败文件.txt", False, Encoding.GetEncoding("gb2312"))
                            For Each photo As String In photosFailed
                                writer.Write(photo & vbNewLine)
                            Next
                            writer.Flush()
                            writer.Close()
                        End Using
                    Else
                        Using writer As New StreamWriter(strSavePath & "\" & strAlbumName & "下载失败文件.txt", False, Encoding.GetEncoding("gb2312"))
                            For Each photo As String In photosFailed
                                writer.Write(photo & vbNewLine)
                            Next
                            writer.Flush()
                            writer.Close()
                        End Using
                    End If
                    If File.Exists(strSavePath & "\" & "下载链接.txt") Then
                        Dim strOld As String = File.ReadAllText(strSavePath & "\" & "下载链接.txt")
                        strOld = strOld.Replace(strAlbumLink.Item(linkIndex), strAlbumLink.Item(linkIndex) & " download finish")
                        FileManage.WriteFile(strSavePath & "\" & "下载链接.txt", strOld)
                    End If

                End If

            Next

            '下载结束时重命名下载链接文件，时间精确到分钟
            Dim strTime As String
            strTime = Now.ToString("G").Replace(":", "-").Replace("/", "_")
            File.Move(strSavePath & "\" & "下载链接.txt", strSavePath & "\" & "下载链接" & strTime & ".txt")

        Catch ex As Exception
            MessageBox.Show("下载出错！" & vbNewLine & ex.Message)
            SetText("Sorry, I failed.   /(ㄒoㄒ)/~~下载失败了！")
            Throw New Exception(ex.Message) '在backgroundworker的runworkercomplete中显示
        End Try
    End Sub

    Private Sub DP(ByVal strPL As String, ByVal i As Integer) '照片下载子函数，线性的，可以加线程
        Dim strFileName As String = DeleteIlegalChar(photos(i).ph_id)
        Try '第一次执行下载时报错，每次都添加，失败不再第二次下载,打算防止卡再第二次，但只加一个第一次下载还是会报错，这样其他照片也会受影响
            Using wcDP As New WebClient
                If bSaveInOneFolder = False Then
                    wcDP.DownloadFile(strPL, strSavePath & "\" & strAlbumName & "\" & strFileName)
                Else
                    wcDP.DownloadFile(strPL, strSavePath & "\" & strAlbumName & strFileName)
                End If

            End Using

        Catch ex As Exception
            Dim wc As WebClient = New WebClient()
            Try
                Using wc
                    If bSaveInOneFolder = False Then
                        wc.DownloadFile(strPL, strSavePath & "\" & strAlbumName & "\" & strFileName)
                    Else
                        wc.DownloadFile(strPL, strSavePath & "\" & strAlbumName & strFileName)
                    End If
                End Using
            Catch x As Exception
                SyncLock photosFailed
                    photosFailed.Add(strPL)
                End SyncLock
            End Try

        End Try
    End Sub

    Private Sub DPtpy(ByVal strPL As String, ByVal i As Integer) '太平洋相片路径数组方式
        Try '第一次执行下载时报错，每次都添加，失败不再第二次下载,打算防止卡再第二次，但只加一个第一次下载还是会报错，这样其他照片也会受影响
            Using wcDP As New WebClient
                If bSaveInOneFolder = False Then
                    wcDP.DownloadFile(strPL, strSavePath & "\" & strAlbumName & "\" & i + 1 & ".jpg")
                Else
                    wcDP.DownloadFile(strPL, strSavePath & "\" & strAlbumName & i + 1 & ".jpg")
                End If

            End Using

        Catch ex As Exception
            Dim wc As WebClient = New WebClient()
            Try
                Using wc
                    If bSaveInOneFolder = False Then
                        wc.DownloadFile(strPL, strSavePath & "\" & strAlbumName & "\" & i + 1 & ".jpg")
                    Else
                        wc.DownloadFile(strPL, strSavePath & "\" & strAlbumName & i + 1 & ".jpg")
                    End If
                End Using
            Catch x As Exception
                SyncLock photosFailed
                    photosFailed.Add(strPL)
                End SyncLock
            End Try

        End Try
    End Sub
    Private Sub DPhb(ByVal strPL As String, ByVal i As Integer)
        Dim strType As String = DeleteIlegalChar(pins(i).type)
        Try '第一次执行下载时报错，每次都添加，失败不再第二次下载,打算防止卡再第二次，但只加一个第一次下载还是会报错，这样其他照片也会受影响
            Using wcDP As New WebClient
                If bSaveInOneFolder = False Then
                    wcDP.DownloadFile(strPL, strSavePath & "\" & strAlbumName & "\" & i + 1 & "." & strType)
                Else
                    wcDP.DownloadFile(strPL, strSavePath & "\" & strAlbumName & i + 1 & "." & strType)
                End If

            End Using

        Catch ex As Exception
            Dim wc As WebClient = New WebClient()
            Try
                Using wc
                    If bSaveInOneFolder = False Then
                        wc.DownloadFile(strPL, strSavePath & "\" & strAlbumName & "\" & i + 1 & "." & strType)
                    Else
                        wc.DownloadFile(strPL, strSavePath & "\" & strAlbumName & i + 1 & "." & strType)
                    End If
                End Using
            Catch x As Exception
                SyncLock photosFailed
                    photosFailed.Add(strPL)
                End SyncLock
            End Try

        End Try
    End Sub

    Private Sub DownloadP(ByVal intTh As Integer)
        '取得每一线程要下的张数
        '下载标准照的线程函数
        Dim nCountEachThread As Integer = count \ nThreadNum
        If intTh <> nThreadNum Then
            For idx As Integer = nCountEachThread * (intTh - 1) To nCountEachThread * intTh - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & photos(idx).ph_id) = False Then
                    Dim strPl As String = photos(idx).link '先取得要下载的链接
                    DP(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        Else
            For idx As Integer = nCountEachThread * (intTh - 1) To count - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & photos(idx).ph_id) = False Then
                    Dim strPl As String = photos(idx).link '先取得要下载的链接
                    DP(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        End If
        bFinish(intTh - 1) = True
    End Sub

    Private Sub DownloadRawP(ByVal intTh As Integer)
        '取得每一线程要下的张数
        '下载主图照的线程函数
        Dim nCountEachThread As Integer = count \ nThreadNum
        If intTh <> nThreadNum Then
            For idx As Integer = nCountEachThread * (intTh - 1) To nCountEachThread * intTh - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & photos(idx).ph_id) = False Then

                    Dim strPl As String = strDoubanRawPt & photos(idx).ph_id '先取得要下载的链接
                    DP(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        Else
            For idx As Integer = nCountEachThread * (intTh - 1) To count - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & photos(idx).ph_id) = False Then

                    Dim strPl As String = strDoubanRawPt & photos(idx).ph_id '先取得要下载的链接
                    DP(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        End If
        bFinish(intTh - 1) = True
    End Sub

    Private Sub DownloadBP(ByVal intTh As Integer) '下载大图的线程函数
        '取得每一线程要下的张数
        Dim nCountEachThread As Integer = count \ nThreadNum
        If intTh <> nThreadNum Then
            For idx As Integer = nCountEachThread * (intTh - 1) To nCountEachThread * intTh - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & photos(idx).ph_id) = False Then
                    Dim strPl As String
                    If BPicExist(strDoubanBPt & photos(idx).ph_id) Then
                        strPl = strDoubanBPt & photos(idx).ph_id
                    Else
                        strPl = photos(idx).link
                    End If
                    DP(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        Else
            For idx As Integer = nCountEachThread * (intTh - 1) To count - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & photos(idx).ph_id) = False Then
                    Dim strPl As String
                    If BPicExist(strDoubanBPt & photos(idx).ph_id) Then
                        strPl = strDoubanBPt & photos(idx).ph_id
                    Else
                        strPl = photos(idx).link
                    End If
                    DP(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        End If
        bFinish(intTh - 1) = True
    End Sub

    Private Sub DownloadPTaipingyang(ByVal intTh As Integer)
        '取得每一线程要下的张数
        '下载标准照的线程函数
        Dim nCountEachThread As Integer = count \ nThreadNum
        If intTh <> nThreadNum Then
            For idx As Integer = nCountEachThread * (intTh - 1) To nCountEachThread * intTh - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & idx + 1 & ".jpg") = False Then
                    Dim strPl As String = strPhotoList(idx) '先取得要下载的链接
                    DPtpy(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 5 = 0 Then
                    Sleep(100)
                End If

            Next
        Else
            For idx As Integer = nCountEachThread * (intTh - 1) To count - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & idx + 1 & ".jpg") = False Then
                    Dim strPl As String = strPhotoList(idx) '先取得要下载的链接
                    DPtpy(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 5 = 0 Then
                    Sleep(100)
                End If

            Next
        End If
        bFinish(intTh - 1) = True
    End Sub

    Private Sub DownloadP163pp(ByVal intTh As Integer)
        '取得每一线程要下的张数
        '下载标准照的线程函数
        Dim nCountEachThread As Integer = count \ nThreadNum
        If intTh <> nThreadNum Then
            For idx As Integer = nCountEachThread * (intTh - 1) To nCountEachThread * intTh - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & idx + 1 & ".jpg") = False Then
                    Dim strPl As String = strPhotoList(idx) '先取得要下载的链接
                    DPtpy(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 5 = 0 Then
                    Sleep(100)
                End If

            Next
        Else
            For idx As Integer = nCountEachThread * (intTh - 1) To count - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & idx + 1 & ".jpg") = False Then
                    Dim strPl As String = strPhotoList(idx) '先取得要下载的链接
                    DPtpy(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 5 = 0 Then
                    Sleep(100)
                End If

            Next
        End If
        bFinish(intTh - 1) = True
    End Sub

    Private Sub DownloadPHuaban(ByVal intTh As Integer)
        '取得每一线程要下的张数
        '下载标准照的线程函数
        Dim nCountEachThread As Integer = count \ nThreadNum
        If intTh <> nThreadNum Then
            For idx As Integer = nCountEachThread * (intTh - 1) To nCountEachThread * intTh - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & idx + 1 & "." & pins(idx).type) = False Then
                    Dim strPl As String = pins(idx).link '先取得要下载的链接
                    DPhb(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        Else
            For idx As Integer = nCountEachThread * (intTh - 1) To count - 1
                If bCanceled = True Then
                    Exit For
                End If
                If File.Exists(strSavePath & "\" & strAlbumName & If(bSaveInOneFolder, "", "\") & idx + 1 & "." & pins(idx).type) = False Then
                    Dim strPl As String = pins(idx).link '先取得要下载的链接
                    DPhb(strPl, idx)
                End If
                nDealed(intTh - 1) += 1
                If idx Mod 20 = 0 Then
                    Sleep(100)
                End If

            Next
        End If
        bFinish(intTh - 1) = True
    End Sub

    Private Sub btnDownload_Click(sender As System.Object, e As System.EventArgs) Handles btnDownload.Click
        ProgressBar1.Show() '不使用后台线程下载大图慢，老卡住，使用后台线程进度条会直接拖到最后
        bRenren = False
        bDouban = False
        bTaipingyang = False
        bTaipingyangUserAlbum = False
        bHuaban = False
        bHuabanUserAlbum = False
        bHuabanSearch = False
        b163pp = False
        total = 0

        If cbOnefolder.Checked = True Then
            bSaveInOneFolder = True
        Else
            bSaveInOneFolder = False
        End If

        If Not GetAlbumLink() Then
            Exit Sub
        End If

        resultLabel.Text = "建立连接..."
        ProgressBar1.Value = 0
        btnDownload.Enabled = False
        highestPercentageReached = 0
        bCanceled = False
        For idx As Integer = 1 To nThreadNum      '收到开始下载信号初始化bFinish为false必须在一个循环中，否则只能执行最后一个
            bFinish(idx) = False
            nDealed(idx) = 0
        Next

        BackgroundWorker1.RunWorkerAsync() '更新进度时触发backgroundworker1_ProgressChanged事件

    End Sub
    Private Function GetAlbumLink() As Boolean '获取下载链接，保存到strAlbumLink中
        Dim bResult As Boolean = False
        strAlbumLink.Clear()
        strAlbumLink.AddRange(tLink.Lines)
        strAlbumLink.RemoveAll(AddressOf DeleteNull)
        strUserLink.Clear()
        If strAlbumLink.Count > 0 Then
            If strAlbumLink.Item(0).Contains("douban") Then
                bDouban = True
            ElseIf strAlbumLink.Item(0).Contains("pconline") Then
                bTaipingyang = True
                If strAlbumLink.Item(0).Contains("myphoto") Then
                    bTaipingyangUserAlbum = True
                    If Not bUserAllAlbum Then
                        MessageBox.Show("Sorry！权限锁定，不允许下载用户所有摄影专辑！" & vbNewLine & "请获取激活码后重试", "错误", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            ElseIf strAlbumLink.Item(0).Contains("huaban.com/boards/") Then
                bHuaban = True
            ElseIf strAlbumLink.Item(0).Contains("huaban.com/") And (Not strAlbumLink.Item(0).Contains("huaban.com/boards/")) And (Not strAlbumLink.Item(0).Contains("search")) Then
                bHuabanUserAlbum = True
                If Not bUserAllAlbum Then
                    MessageBox.Show("Sorry！权限锁定，不允许下载用户所有画板！" & vbNewLine & "请获取激活码后重试", "错误", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            ElseIf strAlbumLink.Item(0).Contains("/huaban.com/search/") Then
                bHuabanSearch = True
                If Not bUserAllAlbum Then
                    MessageBox.Show("Sorry！权限锁定，不允许下载搜索结果的采集！" & vbNewLine & "请获取激活码后重试", "错误", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            ElseIf strAlbumLink.Item(0).StartsWith("http://pp.163.com") Then
                b163pp = True
            Else
                MessageBox.Show("请检查输入的链接地址")
                bResult = False
            End If
        End If

        '根据不同的网站格式化链接地址，并检查所有地址的正确性
        If bDouban = True Then
            ReDim bCelOrMusician(strAlbumLink.Count)
            ReDim bOnline(strAlbumLink.Count)
            For linkIdx As Integer = 0 To strAlbumLink.Count - 1
                If Not strAlbumLink.Item(linkIdx).Contains("douban") Then
                    MessageBox.Show("请检查输入的链接地址：第" & linkIdx + 1 & "个")
                    bResult = False
                    Exit For
                Else
                    If strAlbumLink.Item(linkIdx).Contains("musician") Or strAlbumLink.Item(linkIdx).Contains("celebrity") Then
                        bCelOrMusician(linkIdx) = True
                    Else
                        bCelOrMusician(linkIdx) = False
                    End If
                    If strAlbumLink.Item(linkIdx).Contains("online") Then
                        bOnline(linkIdx) = True
                    Else
                        bOnline(linkIdx) = False
                    End If
                    Dim position As Integer
                    If strAlbumLink.Item(linkIdx).Contains("?") Then
                        position = InStr(strAlbumLink.Item(linkIdx), "?")
                        strAlbumLink.Item(linkIdx) = strAlbumLink.Item(linkIdx).Remove(position - 1)
                    End If
                    bResult = True
                End If
            Next
        End If
        If bTaipingyang = True And bTaipingyangUserAlbum = False Then
            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                If Not strAlbumLink.Item(linkIndex).Contains("pconline") Then
                    MessageBox.Show("请检查输入的链接地址：第" & linkIndex + 1 & "个")
                    bResult = False
                    Exit For
                Else
                    strAlbumLink.Item(linkIndex) = strAlbumLink.Item(linkIndex).Replace("photo/", "photo/list_")
                    bResult = True
                End If

            Next
        End If
        If bTaipingyang = True And bTaipingyangUserAlbum = True Then
            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                If strAlbumLink.Item(linkIndex).Contains("pconline") And strAlbumLink.Item(linkIndex).Contains("myphoto") Then
                    bResult = True
                Else
                    MessageBox.Show("请检查输入的链接地址：第" & linkIndex + 1 & "个")
                    bResult = False
                    Exit For
                End If
            Next
            strUserLink.AddRange(strAlbumLink)
            strAlbumLink.Clear()
        End If
        If bHuaban = True Then
            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                If Not strAlbumLink.Item(linkIndex).Contains("huaban.com/boards/") Then
                    MessageBox.Show("请检查输入的链接地址：第" & linkIndex + 1 & "个")
                    bResult = False
                    Exit For
                Else
                    bResult = True
                End If
            Next
        End If
        If bHuabanUserAlbum = True Then
            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                If strAlbumLink.Item(linkIndex).Contains("huaban.com/") Then
                    If strAlbumLink.Item(linkIndex).Contains("huaban.com/boards/") Or strAlbumLink.Item(linkIndex).Contains("search") Then
                        MessageBox.Show("请检查输入的地址：第" & linkIndex + 1 & "个" & vbNewLine & " 各链接格式需统一")
                        bResult = False
                        Exit For
                    Else
                        bResult = True
                    End If
                End If
            Next

            strUserLink.AddRange(strAlbumLink)
            strAlbumLink.Clear()
        End If
        If bHuabanSearch = True Then
            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                If Not strAlbumLink.Item(linkIndex).Contains("/huaban.com/search/") Then
                    MessageBox.Show("请检查输入的地址：第" & linkIndex + 1 & "个" & vbNewLine & " 各链接格式需统一")
                    bResult = False
                    Exit For
                Else
                    bResult = True
                End If
            Next
        End If

        If b163pp = True Then
            For linkIndex As Integer = 0 To strAlbumLink.Count - 1
                If Not strAlbumLink.Item(linkIndex).StartsWith("http://pp.163.com") Then
                    MessageBox.Show("请检查输入的链接地址：第" & linkIndex + 1 & "个")
                    bResult = False
                    Exit For
                Else
                    bResult = True
                End If
            Next
        End If
        Return bResult
    End Function


    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        '下载主线程
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)  '获取backgroundworker对象以调用本类内其他方法
        Download(worker, e)

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        '进度条和百分比
        ProgressBar1.Value = e.ProgressPercentage
        resultLabel.Text = "第" & Math.Round(e.ProgressPercentage / 100 * count) & "张"
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        '线程完成
        If Not e.Error Is Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf e.Cancelled Then
            resultLabel.Text = "Canceled"
        Else
            resultLabel.Text = ""
            ProgressBar1.Value = 100
            If Not iPNoLimit = 0 Then
                If count > iPNoLimit Then
                    iAlbum.Text = "-_-不好意思，图片数量超限，请获取激活码"
                Else
                    iAlbum.Text = "下载完毕，共" & total & "张"
                End If
            Else
                iAlbum.Text = "下载完毕，共" & total & "张"
            End If
        End If

        btnDownload.Enabled = True



    End Sub

    Private Sub bBrowse_Click(sender As System.Object, e As System.EventArgs) Handles bBrowse.Click
        FolderBrowserDialog1.ShowDialog()
        tSavePath.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Function DeleteNull(ByVal s As String) As Boolean
        '除去数组中的空字符
        If s = String.Empty Then
            Return True
        End If
        Return False
    End Function

    Private Function DeleteIlegalChar(ByVal s As String) As String
        '过滤以下字符：\/:*?"><|
        s = s.Replace("\", " ")
        s = s.Replace("/", " ")
        s = s.Replace(":", " ")
        s = s.Replace("?", " ")
        s = s.Replace("*", " ")
        s = s.Replace("""", " ")
        s = s.Replace("<", " ")
        s = s.Replace(">", " ")
        s = s.Replace("|", " ")
        Return s
    End Function
    Private Sub Link() '创建快捷方式
        Using sw As StreamWriter = New StreamWriter(strLocation & "\Doupi.url", False, Encoding.GetEncoding("gb2312"))
            sw.Write("[InternetShortcut]" & vbNewLine & "URL=http://files.example/u/100002")
            sw.Flush()
            sw.Close()
        End Using
    End Sub
    Private Sub Pbtx_Click(sender As System.Object, e As System.EventArgs) Handles pbTX.Click
        Process.Start("http://share.v.t.qq.com/index.php?c=share&a=index&title=%E8%B1%86%E7%9A%AE%E5%9B%BE%E7%89%87%E4%B8%8B%E8%BD%BD%E5%99%A8+%23%E5%9B%BE%E7%89%87%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%23%20%E8%8A%B1%E7%93%A3%E7%BD%91%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E5%A4%AA%E5%B9%B3%E6%B4%8B%E6%91%84%E5%BD%B1%E9%83%A8%E8%90%BD%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E8%B1%86%E7%93%A3%EF%BC%8C%E7%BD%91%E6%98%93%E6%91%84%E5%BD%B1%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD&url=http%3A%2F%2Fcommunity.example%2Fgroup%2F100001%2F&appkey=YOUR_APP_KEY&site=www.jiathis.com&pic=")
        Call Link()
    End Sub

    Private Sub Pbtx_MouseEnter(sender As Object, e As System.EventArgs) Handles pbTX.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub Pbtx_MouseLeave(sender As Object, e As System.EventArgs) Handles pbTX.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub pbXL_Click(sender As System.Object, e As System.EventArgs) Handles pbXL.Click
        Process.Start("http://service.weibo.com/share/share.php?title=%E8%B1%86%E7%9A%AE%E5%9B%BE%E7%89%87%E4%B8%8B%E8%BD%BD%E5%99%A8+%23%E5%9B%BE%E7%89%87%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%23%20%E8%8A%B1%E7%93%A3%E7%BD%91%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E5%A4%AA%E5%B9%B3%E6%B4%8B%E6%91%84%E5%BD%B1%E9%83%A8%E8%90%BD%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E8%B1%86%E7%93%A3%EF%BC%8C%E7%BD%91%E6%98%93%E6%91%84%E5%BD%B1%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD&url=http%3A%2F%2Fcommunity.example%2Fgroup%2F100001%2F&source=bookmark&appkey=YOUR_APP_KEY&pic=&ralateUid=")
        Call Link()
    End Sub

    Private Sub pbxl_MouseEnter(sender As Object, e As System.EventArgs) Handles pbXL.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub pbxl_MouseLeave(sender As Object, e As System.EventArgs) Handles pbXL.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub pbqqkj_Click(sender As System.Object, e As System.EventArgs) Handles pbQQKJ.Click
        Process.Start("http://sns.qzone.qq.com/cgi-bin/qzshare/cgi_qzshare_onekey?url=http%3A%2F%2Fcommunity.example%2Fgroup%2F100001%2F&title=%E8%B1%86%E7%9A%AE%E5%9B%BE%E7%89%87%E4%B8%8B%E8%BD%BD%E5%99%A8+%23%E5%9B%BE%E7%89%87%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%23&pics=&summary=%E8%8A%B1%E7%93%A3%E7%BD%91%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E5%A4%AA%E5%B9%B3%E6%B4%8B%E6%91%84%E5%BD%B1%E9%83%A8%E8%90%BD%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E8%B1%86%E7%93%A3%EF%BC%8C%E7%BD%91%E6%98%93%E6%91%84%E5%BD%B1%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD")
        Call Link()
    End Sub

    Private Sub pbqqkj_MouseEnter(sender As Object, e As System.EventArgs) Handles pbQQKJ.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Pbqqkj_MouseLeave(sender As Object, e As System.EventArgs) Handles pbQQKJ.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Pbdb_Click(sender As System.Object, e As System.EventArgs) Handles pbDB.Click
        Process.Start("http://www.douban.com/share/service?image=&href=http%3A%2F%2Fcommunity.example%2Fgroup%2F100001%2F&name=%E8%B1%86%E7%9A%AE%E5%9B%BE%E7%89%87%E4%B8%8B%E8%BD%BD%E5%99%A8+%23%E5%9B%BE%E7%89%87%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%23&text=%E8%8A%B1%E7%93%A3%E7%BD%91%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E5%A4%AA%E5%B9%B3%E6%B4%8B%E6%91%84%E5%BD%B1%E9%83%A8%E8%90%BD%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E8%B1%86%E7%93%A3%EF%BC%8C%E7%BD%91%E6%98%93%E6%91%84%E5%BD%B1%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD")
        Call Link()
    End Sub

    Private Sub Pbdb_MouseEnter(sender As Object, e As System.EventArgs) Handles pbDB.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Pbdb_MouseLeave(sender As Object, e As System.EventArgs) Handles pbDB.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Pbrr_Click(sender As System.Object, e As System.EventArgs) Handles pbRR.Click
        Process.Start("http://widget.renren.com/dialog/share?resourceUrl=http%3A%2F%2Fcommunity.example%2Fgroup%2F100001%2F&srcUrl=http%3A%2F%2Fcommunity.example%2Fgroup%2F100001%2F&title=%E8%B1%86%E7%9A%AE%E5%9B%BE%E7%89%87%E4%B8%8B%E8%BD%BD%E5%99%A8+%23%E5%9B%BE%E7%89%87%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%23&pic=&description=%E8%8A%B1%E7%93%A3%E7%BD%91%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E5%A4%AA%E5%B9%B3%E6%B4%8B%E6%91%84%E5%BD%B1%E9%83%A8%E8%90%BD%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD%EF%BC%8C%E8%B1%86%E7%93%A3%EF%BC%8C%E7%BD%91%E6%98%93%E6%91%84%E5%BD%B1%E6%89%B9%E9%87%8F%E4%B8%8B%E8%BD%BD")
        Call Link()
    End Sub

    Private Sub Pbrr_MouseEnter(sender As Object, e As System.EventArgs) Handles pbRR.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Pbrr_MouseLeave(sender As Object, e As System.EventArgs) Handles pbRR.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Function UrlIsExist(ByVal url As String) As Boolean
        Dim uri As Uri = Nothing
        Try
            uri = New Uri(url)
        Catch
            Return False
        End Try
        Dim isExist As Boolean = False
        Dim webRequest As HttpWebRequest = TryCast(WebRequest.Create(uri), HttpWebRequest)
        webRequest.Method = "GET"
        Try
            Dim webResponse As HttpWebResponse = TryCast(webRequest.GetResponse(), HttpWebResponse)
            If webResponse.StatusCode = HttpStatusCode.OK Then
                isExist = True
            End If
        Catch webExcp As WebException
            Try
                isExist = Not ((TryCast(webExcp.Response, HttpWebResponse)).StatusCode = HttpStatusCode.NotFound)
            Catch
                isExist = (webExcp.Status = WebExceptionStatus.Success)
            End Try
        End Try
        Return isExist
    End Function
    Private Function BPicExist(ByVal url As String) As Boolean
        Try
            Dim wbREQ As WebRequest = WebRequest.Create(url)
            Dim wbRES As WebResponse = wbREQ.GetResponse()
            wbRES.Close()
        Catch ex As Exception
            '凡是能进入Catch的，就不代表url正确
            Return False
        End Try
        Return True
    End Function

    Private Sub llAbout_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llAbout.LinkClicked
        Process.Start("http://community.example/group/100001/")
    End Sub

    Private Sub llUpdateAddr_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llUpdateAddr.LinkClicked
        Process.Start("http://files.example/s/update")
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.microsoft.com/zh-cn/download/details.aspx?id=17718")
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        strVerison = NetVersionCheck.CheckVersion() '得到本机所有.net版本
        Dialog1.TextBox1.Text = strVerison
        Dialog1.StartPosition = FormStartPosition.CenterParent
        Dialog1.ShowDialog()
    End Sub

    Private Sub llActivate_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llActivate.LinkClicked
        Try
            Using gMac As New GetMachineCode
                dlgActivate.tbSerialNo.Text = gMac.GetMachineCode()
            End Using
            dlgActivate.StartPosition = FormStartPosition.CenterParent
            dlgActivate.ShowDialog()
        Catch ex As Exception
            dlgActivate.tbSerialNo.Text = "序列号生成失败"
        End Try
    End Sub

    Private Sub llHelp_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llHelp.LinkClicked
        Process.Start("http://community.example/group/topic/100003/")
    End Sub

    Private Sub llDonate_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDonate.LinkClicked
        dlgDonate.StartPosition = FormStartPosition.CenterParent
        dlgDonate.ShowDialog()
    End Sub
End Class
