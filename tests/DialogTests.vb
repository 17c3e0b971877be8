''' <summary>
''' Checks Form1's activation, donate, folder-browse and close dialogs as a user meets them, each
''' test running in Desk.Run with its own folder and UI thread. A test sets d.Handle to act on
''' whichever modal dialog opens, and sets d.Answer before any step that raises a message box. Desk
''' appends each message box's text to d.Messages in order. The assertions after a click rely on the
''' dialog it opened having been handled and closed by the time the click returns.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub ActivationShowsTheMachineCodeAndRefusesEmptyAndWrongCodes()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim codes As New List(Of String)
                     Dim typed As String = ""
                     ' Reads typed each time a dialog opens, so changing typed between the two
                     ' clicks changes the code tried; each opening records the machine code shown.
                     d.Handle = Sub(dlg)
                                    Dim a As dlgActivate = DirectCast(dlg, dlgActivate)
                                    codes.Add(a.tbSerialNo.Text)
                                    a.tbActivateNo.Text = typed
                                    a.btActivate.PerformClick()
                                End Sub
                     ' First attempt with an empty code; the second uses a non-empty code that the
                     ' check refuses.
                     Desk.ClickLink(f.llActivate)
                     typed = "bm90IGEga2V5IGF0IGFsbA=="
                     Desk.ClickLink(f.llActivate)
                     ' Only the first opening's code is checked: 40 uppercase hexadecimal
                     ' characters.
                     Assert.Matches("^[0-9A-F]{40}$", codes(0))
                     Assert.Equal({"请输入激活码", "激活不成功"}, d.Messages)
                     ' The refused attempt is recorded as this single line of Doupi.ini in the
                     ' working folder.
                     Assert.Equal("#Activate activate failed", File.ReadAllText(Path.Combine(d.Folder, "Doupi.ini")).Trim)
                 End Sub)
    End Sub

    <Fact>
    Public Sub DonateOpensFromForm1AndFromActivationAndItsQQLinkTriesThePage()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim seen As New List(Of String)
                     d.Handle = Sub(dlg)
                                    seen.Add(dlg.Name)
                                    ' Opening donate from inside the activation handler nests a
                                    ' third dialog, which is why dlgActivate sits between two
                                    ' dlgDonate entries below.
                                    If TypeOf dlg Is dlgActivate Then Desk.ClickLink(DirectCast(dlg, dlgActivate).llDonate)
                                    If TypeOf dlg Is dlgDonate Then
                                        ' Mono cannot open a page: the link's Process.Start shows that it was followed.
                                        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() Desk.ClickLink(DirectCast(dlg, dlgDonate).llQQ))
                                    End If
                                    dlg.Close()
                                End Sub
                     Desk.ClickLink(f.llDonate)
                     Desk.ClickLink(f.llActivate)
                     Assert.Equal({"dlgDonate", "dlgActivate", "dlgDonate"}, seen)
                 End Sub)
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenFolderInTheBox()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim chosen As String = Path.Combine(d.Folder, "save")
                     ' Preset so that accepting the browser unchanged hands back this folder.
                     f.FolderBrowserDialog1.SelectedPath = chosen
                     Dim shown As Boolean = False
                     d.Handle = Sub(dlg)
                                    shown = True
                                    dlg.AcceptButton.PerformClick()
                                End Sub
                     f.bBrowse.PerformClick()
                     Assert.True(shown)
                     Assert.Equal(chosen, f.tSavePath.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAsksAndOnOkWritesTheSettingsKeepingActivation()
        Desk.Run(Sub(d)
                     Dim ini As String = Path.Combine(d.Folder, "Doupi.ini")
                     ' The activation line must survive closing, while the folder and one-folder
                     ' lines are rewritten from the form.
                     File.WriteAllText(ini, "#Activate activate failed" & vbCrLf & "#save folder /old" & vbCrLf & "#SaveInOneFolder NO" & vbCrLf)
                     Dim f As Form1 = d.Open()
                     f.tSavePath.Text = "/new"
                     f.cbOnefolder.Checked = True
                     d.Answer = DialogResult.Cancel
                     ' With Cancel the close is refused and the form stays visible; the later OK
                     ' close disposes it, so the question is asked twice.
                     f.Close()
                     Assert.True(f.Visible)
                     d.Answer = DialogResult.OK
                     f.Close()
                     Assert.True(f.IsDisposed)
                     Assert.Equal({"确定退出？", "确定退出？"}, d.Messages)
                     Assert.Equal({"#Activate activate failed", "#save folder /new", "#SaveInOneFolder YES"}, File.ReadAllLines(ini).Where(Function(l) l <> ""))
                 End Sub)
    End Sub

End Class
