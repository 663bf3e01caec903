''' <summary>
''' Holds a document header with its type, number, dates, client data, notes, discount total and
''' reference fields, and keeps its item lines in Detalles as cDetalles objects that also carry Tipo
''' and Numero. Strings start empty, and each date starts at the moment the object is created.
''' </summary>
Public Class cEncabezado
    Public Property Tipo As String = ""
    Public Property Numero As String = ""
    Public Property Fecha As Date = Now
    Public Property Vence As Date = Now
    Public Property DescripCli As String = ""
    Public Property TipoCli As String = ""
    Public Property IDCli As String = ""
    Public Property DV As String = ""
    Public Property Email As String = ""
    Public Property Telef As String = ""
    Public Property DirecCli As String = ""
    Public Property Notas As String = ""
    Public Property OrdenC As String = ""
    Public Property Descuentos As Decimal = 0

    Public Property RefNumero As String = ""
    Public Property RefFecha As Date = Now
    Public Property RefCUFE As String = ""

    ''' <summary>
    ''' This has no initializer, so it stays Nothing until a list is assigned, and callers must
    ''' create it before adding lines.
    ''' </summary>
    Public Property Detalles As List(Of cDetalles)
End Class
Public Class cDetalles
    Public Property Tipo As String = ""
    Public Property Numero As String = ""
    Public Property CodItem As String = ""
    Public Property Descrip As String = ""
    Public Property CPBS As String = ""
    Public Property Refere As String = ""
    Public Property Cantidad As Decimal = 0
    Public Property Precio As Decimal = 0
    Public Property Descuento As Decimal = 0
    ''' <summary>
    ''' Both defaults are shared values from Colecciones, read when each line is created.
    ''' </summary>
    Public Property TipoTax As String = Collections.Colecciones.sTipoImp00
    Public Property Unidad As String = Collections.Colecciones.sTipoUM

End Class
