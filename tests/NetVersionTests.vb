''' <summary>
''' Checks the .NET version report two ways: through the UI, by opening Form1, clicking Button1 on
''' the second tab and capturing the text in Dialog1's text box, and directly, by splitting the
''' string that NetVersionCheck.CheckVersion returns into lines.
''' </summary>
Public Class NetVersionTests

    <Fact>
    Public Sub CheckButtonShowsTheVersionsInDialog1()
        Desk.Run(Sub(d)
                     Dim f As Form1 = d.Open()
                     Dim shown As String = Nothing
                     ' The handler reads the text box of the Dialog1 it is given, then closes that
                     ' dialog.
                     d.Handle = Sub(dlg)
                                    shown = DirectCast(dlg, Dialog1).TextBox1.Text
                                    dlg.Close()
                                End Sub
                     f.TabControl1.SelectedIndex = 1
                     f.Button1.PerformClick()
                     Assert.Contains("v3.5  3.5.30729.4926  SP1" & vbCrLf, shown)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CheckVersionListsEachBranchInItsFormat()
        Desk.Run(Sub(d)
                     Dim lines As String() = NetVersionCheck.CheckVersion().Split({vbCrLf}, StringSplitOptions.None)
                     ' Ordinal sorting removes any dependence on listing order: the empty entry
                     ' left by the trailing vbCrLf sorts first, then the lines that start with
                     ' spaces, then those starting with v.
                     Array.Sort(lines, StringComparer.Ordinal)
                     ' v1.1.4322 has Install 1 and no SP: not listed; cdf does not start with v.
                     Assert.Equal({"", "  client  4.0.0.0", "  client  4.8.04084", "  full  4.8.04084", "v2.0.50727  2.0.50727.4927  SP2", "v3.0  3.0.30729.4926  SP2", "v3.5  3.5.30729.4926  SP1", "v4  ", "v4.0  ", "v4.0  "}, lines)
                 End Sub)
    End Sub

End Class
