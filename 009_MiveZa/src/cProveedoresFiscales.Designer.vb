Public Class cProveedoresFiscales
    Public Property cod As String
    Public Property descrip As String
    Public Property correlativoSA As Boolean
    Public Property impresora As Boolean
    Public Property credeciales As Integer
    Public Shared Function Create(ByVal sCod As String, ByVal sDescrip As String, Optional ByVal bCorrelativoSA As Boolean = False,
                               Optional bImpresora As Boolean = False, Optional iCredenciales As Integer = 0) As cProveedoresFiscales
        Return New cProveedoresFiscales With {.cod = sCod, .descrip = sDescrip, .correlativoSA = bCorrelativoSA, .impresora = bImpresora, .credeciales = iCredenciales}
    End Function
End Class
