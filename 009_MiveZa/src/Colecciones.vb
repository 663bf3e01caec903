Namespace Collections
    ''' <summary>
    ''' Defaults of a document line (cDetalles): the exempt tax type (ADAPIEXPAN reads 0 as exempt) and the unit.
    ''' </summary>
    Public Class Colecciones
        Public Const sTipoImp00 As String = "00"
        Public Const sTipoUM As String = "UND"
    End Class
End Namespace
