Imports System.Security.Cryptography
''' <summary>
''' Donation dialog whose only handler opens a contact link in the default browser.
''' </summary>
Public Class dlgDonate

    Private Sub llQQ_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llQQ.LinkClicked
        System.Diagnostics.Process.Start("http://wpa.qq.com/msgrd?v=3&uin=10000&site=qq&menu=yes")
    End Sub


End Class
