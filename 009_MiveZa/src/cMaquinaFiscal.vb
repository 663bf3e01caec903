''' <summary>
''' Maker codes of the Colombian electronic-invoice printers that EstadoImpresoraFEL checks: the four codes that
''' FiscalCatalog.getProveedoresGeneral lists for Colombia after the first one (which EstadoImpresoraFEL names
''' itself), in that order.
''' </summary>
Public Class cMaquinaFiscal
    Public Shared ReadOnly MAXIMA_ZAC As String = App.EmbeddedStrings.ReadString(214160)
    Public Shared ReadOnly MAXIMA_ZAC_USB As String = App.EmbeddedStrings.ReadString(214192)
    Public Shared ReadOnly MAXIMA_ZAC_FULL As String = App.EmbeddedStrings.ReadString(214236)
    Public Shared ReadOnly ZEBRA As String = App.EmbeddedStrings.ReadString(214270)
End Class

''' <summary>
''' Descriptions of the electronic-invoice printer states EstadoImpresoraFEL reports, one per failed check.
''' PREF_FE takes the electronic-invoice prefix ({0}) and the point-of-sale prefix ({1}).
''' </summary>
Public Class ES_IMPRESION_DETALLES
    Public Const LISTA_BLANCA As String = "El prefijo del punto de venta no coincide con el configurado"
    Public Const PVENTA_NULO As String = "El punto de venta no tiene prefijo"
    Public Const PVENTA_NUMERO As String = "El prefijo del punto de venta no puede ser numérico"
    Public Const PREF_FACT As String = "La factura tiene un prefijo configurado"
    Public Const PREF_FE As String = "El prefijo de factura electrónica {0} coincide con el del punto de venta {1}"
    Public Const CAMPOS_ADICIONALES_FALSE As String = "Faltan los campos adicionales"
End Class
