''' <summary>
''' Two plain data holders for photo records, pin and douban, whose public string fields all start
''' as "". Their Dispose pattern only records that disposal happened and releases nothing.
''' </summary>
Public Class pin : Implements IDisposable
    ''' <summary>
    ''' The comparer for pin matches records on this field alone.
    ''' </summary>
    Public pin_id As String = ""  '照片的id
    Public type As String = ""    '相册的标题
    Public link As String = ""    '照片的链接
    Public raw_text As String = "" '照片的描述
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' The flag is set on every call, so calling Dispose again does nothing further.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the garbage collector not to run a finalizer for this instance.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class

Public Class douban : Implements IDisposable
    ''' <summary>
    ''' The comparer for douban matches records on this field alone.
    ''' </summary>
    Public ph_id As String = ""
    Public link As String = ""
    Public dec As String = ""
    Public Author As String = ""

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
