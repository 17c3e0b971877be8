Imports System.IO
''' <summary>
''' Writes a string as one line to a text file in the gb2312 code page, replacing any earlier
''' contents of the file.
''' </summary>
Public Class FileManage

    Public Shared Sub WriteFile(Byval filename As String, Byval content As String)
        Dim utf As System.Text.Encoding
        utf = System.Text.Encoding.GetEncoding("gb2312")
        Using sw As New StreamWriter(filename, False, utf)
            sw.WriteLine(content)
            sw.Flush()
            sw.Close()
        End Using

    End Sub


    ''' <summary>
    ''' Same as WriteFile, but appends, so earlier lines are kept and a missing file is created.
    ''' </summary>
    Public Shared Sub AppendFile(Byval filename As String, Byval content As String)
        Dim utf As System.Text.Encoding
        utf = System.Text.Encoding.GetEncoding("gb2312")
        Using sw As New StreamWriter(filename, True, utf)
            sw.WriteLine(content)
            sw.Flush()
            sw.Close()
        End Using

    End Sub

End Class
