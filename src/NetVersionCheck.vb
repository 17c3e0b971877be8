''' <summary>
''' Builds a text report of the .NET Framework versions that are recorded under the NDP key in the
''' 32-bit view of HKEY_LOCAL_MACHINE. Each child key whose name starts with "v" gives one line from
''' its Version, SP and Install values. When such a key has no Version value of its own, its child
''' keys are read instead and written as indented lines. The result is the concatenated report, or
''' an empty string when nothing qualifies.
''' </summary>
Public Class NetVersionCheck
    Public Shared Function CheckVersion() As String

        Dim id As String = ""
        ' OpenSubKey returns Nothing when the key is absent, so the loop below needs the NDP key
        ' to exist. On 64-bit Windows the Registry32 view reads the 32-bit branch.
        Using ndpKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32).OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")
            '获取.net framework安装信息
            For Each versionKeyName In ndpKey.GetSubKeyNames
                If versionKeyName.StartsWith("v") Then
                    Dim versionKey As Microsoft.Win32.RegistryKey = ndpKey.OpenSubKey(versionKeyName)
                    ' GetValue with a default of "" yields "" for a missing value, so the empty
                    ' checks below mean "not present".
                    Dim version As String = CStr(versionKey.GetValue("Version", ""))
                    Dim sp As String = versionKey.GetValue("SP", "").ToString()
                    Dim install As String = versionKey.GetValue("Install", "").ToString()
                    ' With no Install value the key is listed without its SP. When Install is
                    ' present, the key is listed only if it is "1" and SP is non-empty.
                    If install = "" Then
                        id = id & versionKeyName & "  " & version & vbCrLf
                    Else
                        If sp <> "" AndAlso install = "1" Then

                            id = id & versionKeyName & "  " & version & "  SP" & sp & vbCrLf

                        End If
                    End If

                    ' A key that carries its own Version is complete, so its children are only
                    ' examined when it has none.
                    If version <> "" Then
                        Continue For
                    End If
                    For Each subKeyName In versionKey.GetSubKeyNames
                        Dim subKey As Microsoft.Win32.RegistryKey = versionKey.OpenSubKey(subKeyName)
                        version = CStr(subKey.GetValue("Version", ""))
                        ' When a child has no Version, sp keeps the value read earlier.
                        If version <> "" Then sp = subKey.GetValue("SP", "").ToString()
                        install = subKey.GetValue("Install", "").ToString()
                        ' With no Install value, the line uses the parent key name and has no
                        ' indent.
                        If install = "" Then 'No Install info

                            id = id & versionKeyName & "  " & version & vbCrLf
                        Else
                            If sp <> "" AndAlso install = "1" Then
                                'Display the service pack version information
                                id = id & "  " & subKeyName & "  " & version & "  SP" & sp & vbCrLf

                            ElseIf install = "1" Then
                                ' A child with Install "1" but no SP is still listed, without the
                                ' SP part.
                                id = id & "  " & subKeyName & "  " & version & vbCrLf
                            End If
                        End If
                    Next
                End If
            Next
        End Using

        ' Every entry ends with vbCrLf, so a non-empty result always ends with a line break.
        Return id

    End Function
End Class
