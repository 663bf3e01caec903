Namespace CYRILIO
''' <summary>
''' Printer settings: a numeric maker code plus the port the printer is attached to.
''' </summary>
Public Class cConfiguracion

    Public Property Fabricante As Integer
    Public Property Puerto As String 'Puerto de la impresora
    Public Property LicPelvavexPOS As Boolean 'Bandera de si tiene licencia de Pelvavex POS para vender
End Class
End Namespace
