Imports System.Text.RegularExpressions
''' <summary>
''' 分析网页源代码：正则匹配与截取标记之间的文字
''' </summary>
Public Class Analyze

    ''' <summary>
    ''' 返回所有匹配的文字，按出现的顺序；无匹配时为空数组
    ''' </summary>
    Public Function strMatchList(ByVal pattern As String, ByVal text As String) As String()
        ' Each element is the whole match, not a capture group, so a pattern's groups only narrow
        ' what is matched.
        Return (From m As Match In Regex.Matches(text, pattern) Select m.Value).ToArray
    End Function

    ''' <summary>
    ''' 截取第一个strStart与其后第一个strEnd之间的文字
    ''' </summary>
    ''' <param name="nLastCharOfStart">strStart最后一个字符相对其第一个字符的位置（"&lt;title&gt;"为6）</param>
    Public Function stringSplit(ByVal strStart As String, ByVal strEnd As String, ByVal text As String, ByVal nLastCharOfStart As Integer) As String
        ' When strStart is absent IndexOf gives -1 and nBegin becomes nLastCharOfStart; with
        ' "<title>" found at index 10 and 6 given, nBegin is 17.
        Dim nBegin As Integer = text.IndexOf(strStart) + nLastCharOfStart + 1
        Return text.Substring(nBegin, text.IndexOf(strEnd, nBegin) - nBegin)
    End Function

End Class
