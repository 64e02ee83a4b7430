Namespace App
' Small helpers used by BlobSet, CipherCore and CipherHelper; each makes one framework call.

Friend Module SingletonHolder007
    Friend Sub Invoke(ByVal src As Array, ByVal srcIndex As Integer, ByVal dst As Array, ByVal dstIndex As Integer, ByVal length As Integer)
        Array.Copy(src, srcIndex, dst, dstIndex, length)
    End Sub
End Module

Friend Module InstanceHolder059
    Friend Sub Create(ByVal src As Array, ByVal srcIndex As Integer, ByVal dst As Array, ByVal dstIndex As Integer, ByVal length As Integer)
        Array.Copy(src, srcIndex, dst, dstIndex, length)
    End Sub
End Module

Friend Module ArrayCopier
    Friend Sub Copy(ByVal src As Array, ByVal dst As Array, ByVal index As Integer)
        src.CopyTo(dst, index)
    End Sub

    Friend Sub Invoke(ByVal src As Array, ByVal dst As Array, ByVal index As Integer)
        Copy(src, dst, index)
    End Sub
End Module

Friend Module SingletonHolder139
    Friend Function Invoke(ByVal value As Short) As Byte()
        Return BitConverter.GetBytes(value)
    End Function
End Module

Friend Module StateHolder097
    Friend Sub Invoke(ByVal data As Array)
        Array.Reverse(data)
    End Sub
End Module

Friend Module StateHolder016
    Friend Sub Invoke(ByVal list As ArrayList, ByVal items As ICollection)
        list.AddRange(items)
    End Sub
End Module

Friend Module InstanceHolder144
    Friend Function Create() As ArrayList
        Return New ArrayList()
    End Function
End Module

Friend Module InstanceHolder099
    Friend Function Invoke(ByVal list As ArrayList, ByVal elementType As Type) As Array
        Return list.ToArray(elementType)
    End Function
End Module

Friend Module Service102
    Friend Function Create(ByVal handle As RuntimeTypeHandle) As Type
        Return Type.GetTypeFromHandle(handle)
    End Function
End Module

Friend Module ChunkLength
    Friend Function Create(ByVal a As Integer, ByVal b As Integer) As Integer
        Return Math.Min(a, b)
    End Function
End Module

Friend Module SingletonHolder082
    Friend Function Create(ByVal message As String) As Exception
        Return New InvalidOperationException(message)
    End Function
End Module

Friend Module SingletonHolder123
    Friend Function Invoke(ByVal paramName As String) As Exception
        Return New ArgumentOutOfRangeException(paramName)
    End Function
End Module

Friend Module ArgumentNullFactory
    Friend Function Invoke(ByVal paramName As String) As Exception
        Return New ArgumentNullException(paramName)
    End Function
End Module

Friend Module SingletonHolder059
    Friend Function Invoke(ByVal message As String) As Exception
        Return New ArgumentException(message)
    End Function
End Module

Friend Module Service79
    Friend Function Invoke(ByVal message As String, ByVal inner As Exception) As Exception
        Return New ArgumentException(message, inner)
    End Function
End Module

Friend Module StateHolder120
    Friend Function Create() As Org.BouncyCastle.Security.SecureRandom
        Return New Org.BouncyCastle.Security.SecureRandom()
    End Function
End Module
End Namespace
