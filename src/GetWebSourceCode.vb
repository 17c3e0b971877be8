' Downloads a web page as raw bytes with browser-like request headers and turns it into text,
' using either an encoding given by the caller or the charset the page declares, with UTF-8 as the
' fallback. GetPhotoList creates one per download inside a Using block, and Dispose has nothing to
' release.
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Text
Public Class GetWebSourceCode
    Implements IDisposable

    ''' <summary>
    ''' 获取源代码
    ''' </summary>
    Function GetHtml(ByVal url As String) As String
        Return GetHtml(url, Nothing)
    End Function

    ''' <summary>
    ''' 获取源代码（指定编码）
    ''' </summary>
    ''' <param name="url">指定的网址</param>
    ''' <param name="pageEncoding">编码</param>
    ''' <returns>The web page's content</returns>
    Function GetHtml(ByVal url As String, ByVal pageEncoding As System.Text.Encoding) As String
        Dim reqHTML As Byte()
        Using w As New WebClient()

            w.Headers.Add("Accept", "text/html, application/xhtml+xml, */*")
            w.Headers.Add("Accept-Language", "zh-CN")
            w.Headers.Add("User-Agent", "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.1; Trident/6.0)")

            ' Download the Web resource and save it into a data buffer.
            reqHTML = w.DownloadData(url)
        End Using

        ' A caller-supplied encoding decodes the bytes directly and skips charset detection.
        If pageEncoding IsNot Nothing Then
            Return pageEncoding.GetString(reqHTML)
        End If

        ' This first UTF-8 pass is only used to find the charset declaration; when another
        ' encoding is declared, the raw bytes are decoded again with it.
        Dim html As String = Encoding.UTF8.GetString(reqHTML)

        pageEncoding = Me.GetEncoding(html)

        If pageEncoding Is Nothing OrElse pageEncoding Is System.Text.Encoding.UTF8 Then
            Return html
        Else
            Return pageEncoding.GetString(reqHTML)
        End If
    End Function


    ''' <summary>
    ''' 获取页面HTML代码，根据charset返回响应的编码对象
    ''' </summary>
    Function GetEncoding(ByVal html As String) As System.Text.Encoding
        Dim pattern As String = "(?i)\bcharset=(?<charset>[-a-zA-Z_0-9]+)"
        ' Takes the first charset= declaration found, matched case-insensitively; with no match,
        ' the group value is empty.
        Dim charset As String = Regex.Match(html, pattern).Groups("charset").Value

        Try
            Return Encoding.GetEncoding(charset)
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
