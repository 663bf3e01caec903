''' <summary>
''' Public fields for one transaction; the string fields start empty rather than Nothing, and
''' `ErrorIF` starts False.
''' </summary>
Public Class cTransaccion
    Public CodSucu As String = ""
    Public Tipo As String = ""
    Public Numero As String = ""
    Public oNumero As String = ""
    Public Estacion As String = ""
    Public ErrorIF As Boolean = False
    Public TipoCli As Integer
    Public VerSA As Integer
    Public Busqueda As Boolean

End Class
