<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ''' <summary>Starts as the program does, through My.Application; returns the tabs of Form1 when it shows, then closes it.</summary>
    Private Shared Function Start(ByVal d As Desk) As String()
        Dim shown As Form1 = Nothing
        Dim tabs As String() = Nothing
        ' The timer ticks on the UI thread while Application.Run below blocks, polling every 100
        ' ms until a visible Form1 appears.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               shown = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(f) f.Visible)
                               If shown IsNot Nothing Then
                                   t.Stop()
                                   ' The tab captions are read before Close, while the form's
                                   ' controls still exist.
                                   tabs = shown.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray
                                   shown.Close()
                               End If
                           End Sub
        t.Start()
        Global.DouP.My.MyProject.Application.Run(New String() {})
        ' If Run returns without a visible Form1 ever showing, tabs stays Nothing and the caller's
        ' comparison fails.
        t.Stop()
        Return tabs
    End Function

    <Fact>
    Public Sub StartOpensForm1AndMakesTheIni()
        Desk.Run(Sub(d)
                     Assert.Equal({"下载", "帮助"}, Start(d))
                     ' The only message recorded during start and close is the exit confirmation.
                     Assert.Equal({"确定退出？"}, d.Messages)
                     ' Blank lines are dropped, so only the two settings are compared: an empty
                     ' save folder and SaveInOneFolder NO.
                     Assert.Equal({"#save folder ", "#SaveInOneFolder NO"}, File.ReadAllLines(Path.Combine(d.Folder, "Doupi.ini")).Where(Function(l) l <> ""))
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartWithNoConnectionSaysSoAndExits()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     ' Offline, opening Form1 records the connection warning before the exit
                     ' prompt, and the form is already disposed when Open returns.
                     Assert.Equal({"请检查您的网络连接", "确定退出？"}, d.Messages)
                     Assert.True(f.IsDisposed)
                     Application.Run() ' Application.Exit left its quit message on this thread: the loop takes it and returns
                 End Sub, online:=False)
    End Sub

End Class
