Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports SiteStub

''' <summary>
''' Where a test works as a user would: a UI thread and a working folder of its own, the sites'
''' stand-in as the proxy, and a timer that answers every message box (recording its text) and
''' hands every other form that opens to the test's own Handle.
''' </summary>
Public Class Desk
    Public Shared ReadOnly Stub As New SiteServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sites.txt"))
    Private Shared ReadOnly StubPort As Integer = StartStub()
    Private Shared ReadOnly Registry As String = CopyRegistry()

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "doup-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public Handle As Action(Of Form) = Sub(f) f.Close()
    Private ReadOnly handled As New HashSet(Of Form)

    Private Shared Function StartStub() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Stub.Start(port)
        Return port
    End Function

    ''' <summary>Mono reads the registry from the folder MONO_REGISTRY_PATH names: a copy of the stand-in's.</summary>
    Private Shared Function CopyRegistry() As String
        Dim copy As String = Path.Combine(Path.GetTempPath(), "doup-registry-" & Guid.NewGuid.ToString("N"))
        Dim from As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry")
        For Each f As String In Directory.GetFiles(from, "*", SearchOption.AllDirectories)
            Dim target As String = copy & f.Substring(from.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", copy)
        Return copy
    End Function

    ''' <summary>Runs body on a new UI thread in a new working folder, online through the stand-in or with no connection.</summary>
    Public Shared Sub Run(ByVal body As Action(Of Desk), Optional ByVal online As Boolean = True)
        Dim d As New Desk
        Directory.CreateDirectory(Path.Combine(d.Folder, "save"))
        Environment.CurrentDirectory = d.Folder
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & If(online, StubPort, 1) & "/")
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        Work.Add(Sub()
                     Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
                         AddHandler timer.Tick, AddressOf d.Tick
                         timer.Start()
                         Try
                             body(d)
                             d.Answer = DialogResult.OK
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                 f.Close()
                             Next
                         Catch ex As Exception
                             failure = ex
                         End Try
                     End Using
                     done.Set()
                 End Sub)
        done.WaitOne()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Every test runs on this one UI thread: Mono's Windows Forms posts a BackgroundWorker's
    ''' completion to the first thread that made a control.
    ''' </summary>
    Private Shared ReadOnly Work As Concurrent.BlockingCollection(Of Action) = StartUiThread()

    Private Shared Function StartUiThread() As Concurrent.BlockingCollection(Of Action)
        Dim queue As New Concurrent.BlockingCollection(Of Action)
        Dim t As New Thread(Sub()
                                For Each a As Action In queue.GetConsumingEnumerable
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return queue
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible Then
                handled.Remove(f)
            ElseIf Not handled.Add(f) Then
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            ElseIf f.Modal Then
                f.BeginInvoke(Sub()
                                  Handle(f)
                                  handled.Remove(f)
                              End Sub)
            End If
        Next
    End Sub

    ''' <summary>Pumps the UI thread until the condition holds; fails after the time given.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Throw New TimeoutException("gave up waiting; messages: " & String.Join(" / ", Messages))
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Clicks a link label as a user would: its LinkClicked handlers run.</summary>
    Public Shared Sub ClickLink(ByVal link As LinkLabel)
        Try
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>Form1 made and shown as the program shows it.</summary>
    Public Function Open() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>Types the links and the save folder, clicks 下载 and waits for the worker to end.</summary>
    Public Function Download(ByVal f As Form1, ByVal links As String, Optional ByVal bigPhoto As Boolean = False, Optional ByVal oneFolder As Boolean = False) As String
        Dim save As String = Path.Combine(Folder, "save")
        f.tLink.Text = links
        f.tSavePath.Text = save
        f.rbBigPhoto.Checked = bigPhoto
        f.cbOnefolder.Checked = oneFolder
        f.btnDownload.PerformClick()
        WaitFor(Function() f.btnDownload.Enabled, 120)
        Return save
    End Function

    Public Shared Function Album(ByVal kind As String, ByVal key As String) As SiteAlbum
        Return Stub.Albums.First(Function(a) a.Kind = kind AndAlso a.Key = key)
    End Function

    ''' <summary>Each photo is saved in folder under its name (from the photo and its 1-based place), with the bytes of the copy the stand-in serves.</summary>
    Public Shared Sub AssertSaved(ByVal photos As IEnumerable(Of SitePhoto), ByVal folder As String, ByVal name As Func(Of SitePhoto, Integer, String), Optional ByVal copy As Func(Of SitePhoto, String) = Nothing)
        Dim place As Integer = 0
        For Each p As SitePhoto In photos
            place += 1
            Assert.Equal(SiteServer.Image(p, If(copy Is Nothing, "", copy(p))), File.ReadAllBytes(Path.Combine(folder, name(p, place))))
        Next
    End Sub

    ''' <summary>Douban's names: the photo's id.</summary>
    Public Shared ReadOnly ById As Func(Of SitePhoto, Integer, String) = Function(p, place) "p" & p.Id & ".jpg"
    ''' <summary>pconline's and 163's names: the place in the album.</summary>
    Public Shared ReadOnly ByPlace As Func(Of SitePhoto, Integer, String) = Function(p, place) place & ".jpg"
End Class
