''' <summary>
''' Holds a printer status as three strings: a status number, its description and a response number.
''' Instances are built through shared factory methods. The two-argument Create copies the status
''' number into RespuestaNumero, so both numbers match. EnLinea and Esperado each return a new
''' object with both numbers set to "0", and they differ only in description.
''' </summary>
Public Class cEstadoImpresora
    Public Property EstadoNumero As String
    Public Property EstadoDescripcion As String
    Public Property RespuestaNumero As String

    Public Shared Function Create(ByVal sEstadoNumero As String, ByVal sEstadoDescripcion As String, ByVal sRespuestaNumero As String) As cEstadoImpresora
        Return New cEstadoImpresora() With {.EstadoNumero = sEstadoNumero, .EstadoDescripcion = sEstadoDescripcion, .RespuestaNumero = sRespuestaNumero}
    End Function

    Public Shared Function Create(ByVal sEstadoNumero As String, ByVal sEstadoDescripcion As String) As cEstadoImpresora
        Return New cEstadoImpresora() With {.EstadoNumero = sEstadoNumero, .EstadoDescripcion = sEstadoDescripcion, .RespuestaNumero = sEstadoNumero}
    End Function

    Public Shared Function EnLinea() As cEstadoImpresora
        Return New cEstadoImpresora() With {.EstadoNumero = "0", .EstadoDescripcion = "En Linea", .RespuestaNumero = "0"}
    End Function

    Public Shared Function Esperado() As cEstadoImpresora
        Return New cEstadoImpresora() With {.EstadoNumero = "0", .EstadoDescripcion = "Esperado", .RespuestaNumero = "0"}
    End Function

End Class
