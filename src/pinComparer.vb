''' <summary>
''' 删除重复数据
''' </summary>
''' <remarks></remarks>
Friend Class pinComparer : Implements Generic.IEqualityComparer(Of pin)
    ''' <summary>
    ''' Neither argument may be Nothing, because both pin_id fields are read directly.
    ''' </summary>
    Public Overloads Function Equals(x As pin, y As pin) As Boolean
        If x.pin_id = y.pin_id Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overloads Function GetHashCode(pin As pin) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' This method, not the overload above, is the one that hash-based callers such as Distinct
    ''' reach through the interface.
    ''' </summary>
    Public Function Equals1(x As pin, y As pin) As Boolean Implements Generic.IEqualityComparer(Of pin).Equals
        If x.pin_id = y.pin_id Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Every pin hashes to 0, so hash-based collections compare each pair with Equals1, and pin_id
    ''' alone decides whether two pins are duplicates.
    ''' </summary>
    Public Function GetHashCode1(obj As pin) As Integer Implements Generic.IEqualityComparer(Of pin).GetHashCode
        Return 0
    End Function
End Class
Friend Class doubanComparer : Implements Generic.IEqualityComparer(Of douban)
    Public Overloads Function Equals(x As douban, y As douban) As Boolean
        If x.ph_id = y.ph_id Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overloads Function GetHashCode(pin As pin) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Two douban records count as duplicates exactly when their ph_id strings are equal. Neither
    ''' record may be Nothing.
    ''' </summary>
    Public Function Equals1(x As douban, y As douban) As Boolean Implements Generic.IEqualityComparer(Of douban).Equals
        If x.ph_id = y.ph_id Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' With a constant hash of 0, every douban lands in one bucket, and Equals1 decides each match.
    ''' </summary>
    Public Function GetHashCode1(obj As douban) As Integer Implements Generic.IEqualityComparer(Of douban).GetHashCode
        Return 0
    End Function
End Class
