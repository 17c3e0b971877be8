' Builds an identifier for the current machine from WMI hardware data. The disk drive signature
' and the processor id are read, joined in that order and hashed with SHA-1 into a hex string.
' Each lookup falls back to a fixed marker text on any error, so GetMachineCode still returns a
' hash when WMI fails.
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text

Public Class GetMachineCode
    Implements IDisposable

    Private Function GetHardDiskID() As String
        Dim HDID As String = String.Empty
        Try
            Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            Dim HDSignater As UInt32 = 0
            For Each wmi_HD As ManagementObject In searcher.Get()
                ' Overwritten for each drive, so only the last drive's signature is kept; with no
                ' drives the value stays 0.
                HDSignater = Convert.ToUInt32(wmi_HD("signature").ToString())
            Next
            HDID = HDSignater.ToString()
        Catch
            HDID = "hardDiskerror"
        End Try
        Return HDID
    End Function


    Private Function GetCPUID() As String
        Dim mWin32Processor As ManagementObjectSearcher         'CPU序列号
        Dim mProcessor As ManagementObject
        Dim sCPUId As String = String.Empty
        Try
            mWin32Processor = New ManagementObjectSearcher("SELECT * FROM Win32_Processor")
            For Each mProcessor In mWin32Processor.Get()
                ' Likewise only the last processor's id survives; with no processors the result is
                ' an empty string.
                sCPUId = mProcessor("ProcessorId").ToString()
            Next
            Return sCPUId
        Catch
            sCPUId = "CPUerror"
            Return sCPUId
        End Try
    End Function

    Private Function GetSHA1MachineCode(ByVal code As String) As String
        Dim byteCode As Byte() = System.Text.Encoding.ASCII.GetBytes(code)
        Dim SHA1Obj As SHA1 = SHA1.Create()
        ' The 20-byte digest becomes uppercase hex pairs joined by dashes; removing the dashes
        ' leaves 40 hex characters.
        Return BitConverter.ToString(SHA1Obj.ComputeHash(byteCode)).Replace("-", "")
    End Function

    Public Function GetMachineCode() As String
        ' Disk id first, then CPU id; changing the order or either source changes the resulting
        ' code.
        Dim MachineCode As String = GetHardDiskID() & GetCPUID()
        Return GetSHA1MachineCode(MachineCode)
    End Function

#Region "IDisposable Support"
    Dim disposedValue As Boolean ' 检测冗余的调用

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' Nothing to release; only the flag is set.
        Me.disposedValue = True
    End Sub

    ' VB 添加此代码是为了正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
