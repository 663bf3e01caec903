''' <summary>
''' Transaction kinds and sales-book kinds of the Colombian test set (ADColVP.putTransacciones).
''' </summary>
Public Class Auxiliares
    Public Enum enumTTrans
        ventas = 1
        notasCredito = 2
        notasDebito = 3
        depositos = 4
        cobros = 5
    End Enum
    Public Enum enumLibrVentas
        VentasFiscales = 1
    End Enum
End Class
