Imports System.IO
Imports System.Security.Cryptography
''' <summary>
''' Checks an activation code typed by the user against codes derived from the serial number, and
''' records the result in Doupi.ini. bCheckActivateNo tries three suffix and key pairs in turn. For
''' each pair, Encrypt DES-encrypts the serial plus the suffix, and the Base64 result is compared
''' with the entered code. The pair that matches fills strConfig, which ActivateMe then writes under
''' strLocation, set when the form loads.
''' </summary>
Public Class dlgActivate
    ''' <summary>
    ''' Used as the DES initialization vector in Encrypt, which must be exactly eight bytes.
    ''' </summary>
    Private Shared Keys As Byte() = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}
    ''' <summary>
    ''' Each suffix is paired with the key carrying the same digit in bCheckActivateNo, and Encrypt
    ''' uses only the first eight characters of each key.
    ''' </summary>
    Private strExtra2 As Object = "bc2"
    Private strExtra5 As Object = "efghi5"
    Private strExtra10 As Object = "jklmn0"
    Private key2 As Object = "2bazyxwvutsrqponm"
    Private key5 As Object = "5edcbazyxwvutsrqp"
    Private key10 As Object = "10jihgfedcbazyxwv"
    Private strConfig As String
    Private strLocation As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActivate.Click

        ' The dialog closes with OK whether or not the code matched.
        ActivateMe()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ActivateMe()
        If tbActivateNo.Text.ToString() <> "" Then
            If bCheckActivateNo() = True Then
                MessageBox.Show("激活成功,重启软件后生效")
            Else
                MessageBox.Show("激活不成功")
            End If
            ' Written on success and on failure alike, so after any non-empty entry the file holds
            ' that attempt's result and earlier content is replaced.
            FileManage.WriteFile(strLocation + "\Doupi.ini", strConfig)
        Else
            MessageBox.Show("请输入激活码")
        End If
    End Sub


    Private Function bCheckActivateNo() As Boolean
        Dim bRet As Boolean = False
        ' The pairs are tried in the order 2, 5, 10. For serial ABC, the first test compares the
        ' entry with Encrypt("ABCbc2", key2), and the config line ends with the matching pair's
        ' last digit.
        If tbActivateNo.Text.ToString() = Me.Encrypt((tbSerialNo.Text.ToString() & strExtra2), key2) Then
            strConfig = "#Activate " + tbActivateNo.Text.ToString() + "2"
            bRet = True
        ElseIf tbActivateNo.Text.ToString() = Me.Encrypt((tbSerialNo.Text.ToString() & strExtra5), key5) Then
            strConfig = "#Activate " + tbActivateNo.Text.ToString() + "5"
            bRet = True
        ElseIf tbActivateNo.Text.ToString() = Me.Encrypt((tbSerialNo.Text.ToString() & strExtra10), key10) Then
            strConfig = "#Activate " + tbActivateNo.Text.ToString() + "0"
            bRet = True
        Else
            strConfig = "#Activate activate failed"
            bRet = False
        End If

        Return bRet
    End Function

    Function Encrypt(Byval EncryptString As String, ByVal encryptKey As String) As String
        Try

            ' DES needs an eight-byte key, so only eight characters are taken. A shorter key
            ' throws here and Catch returns Nothing, which no non-empty entry equals.
            Dim byKey As Byte() = System.Text.Encoding.UTF8.GetBytes(encryptKey.Substring(0, 8))
            Dim byIV As Byte() = Keys
            Dim inputByteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(EncryptString)
            Dim objDes As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim ms As New System.IO.MemoryStream()
            Dim objCryptoStream As New System.Security.Cryptography.CryptoStream(ms, objDes.CreateEncryptor(byKey, byIV), System.Security.Cryptography.CryptoStreamMode.Write)
            objCryptoStream.Write(inputByteArray, 0, inputByteArray.Length)
            ' Pads and writes the final block, so ms holds the full ciphertext before it is read.
            objCryptoStream.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray())
        Catch
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgActivate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The working directory at load time, not necessarily the executable's folder, decides
        ' where Doupi.ini is written.
        strLocation = Environment.CurrentDirectory
    End Sub

    ''' <summary>
    ''' 获得激活码
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub llBuyKey_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llBuyKey.LinkClicked
        System.Diagnostics.Process.Start("http://www.share.example/topic/activate/")
    End Sub

    ''' <summary>
    ''' 捐赠
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub llDonate_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDonate.LinkClicked
        dlgDonate.StartPosition = FormStartPosition.CenterParent
        dlgDonate.ShowDialog()
    End Sub
End Class
