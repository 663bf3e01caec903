' Computes a 32-bit FNV-1a hash over a string's UTF-16 code units. A null string returns the
' starting offset.
Imports MiveZa
Namespace Global.App
Friend NotInheritable Class Fnv1aHasher
    Friend Shared Function ComputeHash(value As String) As UInteger
        Dim hash As UInteger = &H811C9DC5UI
        If value IsNot Nothing Then
            For i = 0 To value.Length - 1
                hash = CUInt(((CULng(AscW(value(i))) Xor hash) * &H1000193UL) And &HFFFFFFFFUL)
            Next
        End If
        Return hash
    End Function
End Class
End Namespace
