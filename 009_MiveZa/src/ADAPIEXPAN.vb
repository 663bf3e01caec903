' Reads invoice headers and detail lines from two sheets of a spreadsheet and builds a cTransERP
' for the one invoice whose type and number match the incoming transaction. ObtenerDatos drives
' the flow. It takes the file path from the incoming transaction's Descrip, loads both sheets
' through getEncabezados and getDetalles, picks the matching header and its lines, and passes them
' to ExPanToTrans. The built transaction replaces oTF.oTransERP before
' TransactionAdjuster.AjustarTransaccion runs. ExPanToTrans also merges the header's customer data
' with the record returned by FiscalCatalog.
Imports CydeTra
Imports TalteRex.Extensiones
Imports TalteRex.Excel
Public Class ADAPIEXPAN

    ''' <summary>
    ''' Reads the details sheet, named by an embedded string, from the file at sRutaEx, and maps
    ''' each row onto cDetalles with toLista.
    ''' </summary>
    Public Shared Function getDetalles(ByVal sRutaEx As String) As List(Of cDetalles)
        Dim dtBuscar As DataTable = Excel.GetTablas(sRutaEx, App.EmbeddedStrings.ReadString(111776), 0, 0)
        Dim oDetalles As List(Of cDetalles) = dtBuscar.toLista(Of cDetalles)()
        Return oDetalles
    End Function

    ''' <summary>
    ''' Works like getDetalles but reads the header sheet and maps its rows onto cEncabezado.
    ''' </summary>
    Public Shared Function getEncabezados(ByVal sRutaEx As String) As List(Of cEncabezado)
        Dim oTransERP As New cTransERP
        Dim dtBuscar As DataTable = Excel.GetTablas(sRutaEx, App.EmbeddedStrings.ReadString(111793), 0, 0)
        Dim oEncabezados As List(Of cEncabezado) = dtBuscar.toLista(Of cEncabezado)()
        Return oEncabezados
    End Function

    ''' <summary>
    ''' The spreadsheet path arrives in oTF.oTransERP.Descrip, and that same transaction's TipoFac
    ''' and NumeroD select the invoice. The With block captures the incoming transaction once, so
    ''' the filters keep using its values even after oTF.oTransERP is replaced.
    ''' </summary>
    Public Shared Function ObtenerDatos(ByVal oTF As cCydeTra) As cTransERP
        With oTF.oTransERP
            Dim oConfig As cConfig = oTF.oConfig
            Dim sRutaEx As String = .Descrip
            Dim oTransERP As New cTransERP

            ' ** ENCABEZADOS Y DETALLES
            ' Obtener Datos en Excel
            Dim oEncabezados As List(Of cEncabezado) = getEncabezados(sRutaEx)
            ' Both sheets are read in full, and narrowing them to one invoice happens afterwards
            ' in memory.
            Dim oDetalles As List(Of cDetalles) = getDetalles(sRutaEx)

            ' Details are filtered by the same type and number as the header. When no header
            ' matches, the filtered details go unused and oTF keeps its incoming transaction.
            If oEncabezados IsNot Nothing Then
                ' Obtener el Encabezado, con el tipo y numero de factura a emitir...
                Dim oEncabezadoX As cEncabezado = (From e In oEncabezados
                                        Where e.Tipo = .TipoFac _
                                        And e.Numero = .NumeroD).FirstOrDefault()
                ' Obtener sus Detalles
                oDetalles = (From n In oDetalles
                                        Where n.Tipo = .TipoFac _
                                        And n.Numero = .NumeroD).ToList
                ' Hacer la Transaccion con el Encabezado y los Detalles
                If oEncabezadoX IsNot Nothing Then
                    ' This must happen before AjustarTransaccion, which reads the transaction from
                    ' oTF and not from a return value here.
                    oTF.oTransERP = ExPanToTrans(oEncabezadoX, oDetalles)
                End If
            End If

            ' ** BUSCAR EN FiscalCatalog ?
            ' Buscar en BD en base al Numero de Factura...
            oTransERP = TransactionAdjuster.AjustarTransaccion(oTF).oTransERP

            ' TransactionAdjuster adjusts the transaction built from the spreadsheet, when its header
            ' was found, and the incoming one otherwise.
            Return oTransERP
        End With
    End Function

    ''' <summary>
    ''' Builds the header, one item per detail row with line numbers starting at 1, one tax record
    ''' per taxed row, and a client merged from the spreadsheet and the fiscal lookup.
    ''' </summary>
    Public Shared Function ExPanToTrans(ByVal oEncabezado As cEncabezado, _
                                        ByVal lDetalles As List(Of cDetalles)) As cTransERP
        With oEncabezado


            Dim sTipo As String = App.EmbeddedStrings.ReadString(30950) 'sTipoN -> Por Defecto
            ' The number is zero-padded to ten characters, so "123" becomes "0000000123". PadLeft
            ' never truncates, so longer values stay as they are.
            Dim sNumero As String = .Numero.PadLeft(10, "0"c)
            Dim sClase As String = ""

            ' Two header types change sTipo and leave sClase empty. Two others keep the default
            ' sTipo and set only sClase, which later goes to the client. Any other type gets the
            ' default type with no class.
            Select Case .Tipo
                Case App.EmbeddedStrings.ReadString(30956)
                    sTipo = App.EmbeddedStrings.ReadString(30953)
                Case App.EmbeddedStrings.ReadString(110594)
                    sTipo = App.EmbeddedStrings.ReadString(30956)
                Case App.EmbeddedStrings.ReadString(8967)
                    sClase = App.EmbeddedStrings.ReadString(8967)
                Case App.EmbeddedStrings.ReadString(110597)
                    sClase = App.EmbeddedStrings.ReadString(8964)
                Case Else
                    sTipo = App.EmbeddedStrings.ReadString(30950)
                    sClase = ""
            End Select

            Dim dFecha As Date = .Fecha
            ' The current clock time's hours, minutes and seconds are added to the sheet's date. A
            ' midnight date read at 14:05:09 becomes that day at 14:05:09, and milliseconds are
            ' dropped.
            Dim tHora As TimeSpan = TimeOfDay.TimeOfDay
            dFecha = dFecha.AddHours(tHora.Hours)
            dFecha = dFecha.AddMinutes(tHora.Minutes)
            dFecha = dFecha.AddSeconds(tHora.Seconds)

            ' The notes text, with quotes removed, is split by SplitXChar(60). Its first ten
            ' pieces fill Notas1 to Notas10 by index through lGetValue, and any further pieces are
            ' not stored.
            Dim lNotas As List(Of String) = .Notas.deleteQuotes.SplitXChar(60).ToList


            Dim oTransERP As New cTransERP
            With oTransERP
                ' Encabezado
                .TipoFac = sTipo
                .NumeroD = sNumero
                .FechaE = dFecha
                .FechaV = oEncabezado.Vence
                .CodClie = App.EmbeddedStrings.ReadString(110621)
                .Descrip = oEncabezado.DescripCli
                ' This ID3 is overwritten further down with the fiscal record's ID3.
                .ID3 = oEncabezado.IDCli
                .Descuentos = oEncabezado.Descuentos
                .CodEsta = App.EmbeddedStrings.ReadString(109792)
                .OrdenC = oEncabezado.OrdenC
                'Notas
                .Notas1 = lNotas.lGetValue(0)
                .Notas2 = lNotas.lGetValue(1)
                .Notas3 = lNotas.lGetValue(2)
                .Notas4 = lNotas.lGetValue(3)
                .Notas5 = lNotas.lGetValue(4)
                .Notas6 = lNotas.lGetValue(5)
                .Notas7 = lNotas.lGetValue(6)
                .Notas8 = lNotas.lGetValue(7)
                .Notas9 = lNotas.lGetValue(8)
                .Notas10 = lNotas.lGetValue(9)
            End With


            Dim iLinea As Integer = 0
            Dim lItemsTrans As New List(Of cItemTrans)
            Dim lItemsTax As New List(Of cTax)

            For Each oDet As cDetalles In lDetalles
                Dim oItemTrans As New cItemTrans
                ' An empty item code falls back to the same embedded code used for CodClie.
                Dim sItem As String = If(oDet.CodItem.Length > 0, oDet.CodItem, App.EmbeddedStrings.ReadString(110621))
                ' The description is split with SplitXChar(40) into at most nine fields, and the
                ' tenth description field carries CPBS instead.
                Dim lDescrip As List(Of String) = oDet.Descrip.deleteQuotes.SplitXChar(40).ToList
                ' TipoTax must convert to a number through CDbl. Zero marks the row as exempt, so
                ' bTax and EsExento always agree.
                Dim bTax As Boolean = If(CDbl(oDet.TipoTax) = 0, False, True)

                Dim iTipoIVA As Integer = 0
                Dim sPorcIva As Decimal = Nothing
                ' Only three tax codes set a VAT type and rate: 1/7, 2/10 and 3/15. A nonzero code
                ' outside these still produces a tax record, with TipoIVA 0 and rate 0.
                Select Case oDet.TipoTax
                    Case App.EmbeddedStrings.ReadString(110502)
                        iTipoIVA = 1
                        sPorcIva = 7
                    Case App.EmbeddedStrings.ReadString(110505)
                        iTipoIVA = 2
                        sPorcIva = 10
                    Case App.EmbeddedStrings.ReadString(110508)
                        iTipoIVA = 3
                        sPorcIva = 15
                End Select
                iLinea += 1

                With oItemTrans
                    .TipoFac = sTipo
                    .Numerod = sNumero
                    .CodItem = sItem
                    .Descrip1 = lDescrip.lGetValue(0)
                    .Descrip2 = lDescrip.lGetValue(1)
                    .Descrip3 = lDescrip.lGetValue(2)
                    .Descrip4 = lDescrip.lGetValue(3)
                    .Descrip5 = lDescrip.lGetValue(4)
                    .Descrip6 = lDescrip.lGetValue(5)
                    .Descrip7 = lDescrip.lGetValue(6)
                    .Descrip8 = lDescrip.lGetValue(7)
                    .Descrip9 = lDescrip.lGetValue(8)
                    .Descrip10 = oDet.CPBS
                    .Cantidad = oDet.Cantidad
                    .Precio = oDet.Precio
                    .Descuento = oDet.Descuento
                    .NroLinea = CShort(iLinea)
                    .EsExento = CShort(If(CDbl(oDet.TipoTax) = 0, 1, 0))
                    .TipoIVA = CShort(iTipoIVA)
                    .Unidad = oDet.Unidad
                End With
                lItemsTrans.Add(oItemTrans)

                ' Add Impuestos....
                If bTax Then
                    Dim oTax As New cTax
                    With oTax
                        .CodSucu = App.EmbeddedStrings.ReadString(110445)
                        .TipoFac = sTipo
                        ' Unlike the item, the tax record carries no document number.
                        .NumeroD = ""
                        .NroLinea = iLinea
                        .CodItem = sItem
                        .CodTaxs = App.EmbeddedStrings.ReadString(110511)
                        .Monto = 0
                        .MtoTax = sPorcIva  'Tax Var
                        ' The taxable base is quantity times price, with the row's discount not
                        ' subtracted, so 3 units at 2.50 give 7.50. MtoTax holds the rate with
                        ' EsPorct 1, and Monto stays 0.
                        .TGravable = oDet.Cantidad * oDet.Precio
                        .EsReten = 0
                        .TipoIVA = iTipoIVA
                        .EsPorct = 1
                    End With
                    lItemsTax.Add(oTax)
                End If
            Next

            oTransERP.lItemsTrans = lItemsTrans
            oTransERP.lItemsTax = lItemsTax

            ' The customer address is split with SplitXChar(60) into three address lines, and
            ' pieces beyond the third are dropped.
            Dim lDirec As List(Of String) = .DirecCli.deleteQuotes.SplitXChar(60).ToList

            ' CLIENTE FISCAL BD
            Dim oClienteFiscal As cClient = FiscalCatalog.getClienteDatosFiscalesPan(String.Format(App.EmbeddedStrings.ReadString(110626), .TipoCli, .IDCli, .DV).deleteQuotes)
            ' Code, name, address, email and phone come from the spreadsheet. ID, ID type, client
            ' type, location codes and verification digit come from the fiscal record, which is
            ' found by formatting TipoCli, IDCli and DV with quotes removed.
            Dim oClienteExcel As New cClient
            With oClienteExcel
                .CodClie = oEncabezado.IDCli.deleteQuotes
                .Descrip = oEncabezado.DescripCli.deleteQuotes
                .ID3 = oClienteFiscal.ID3
                .TipoID3 = oClienteFiscal.TipoID3
                .TipoCli = oClienteFiscal.TipoCli
                .DescripExt = ""
                .Direc1 = lDirec.lGetValue(0)
                .Direc2 = lDirec.lGetValue(1)
                .Direc3 = lDirec.lGetValue(2)
                .Clase = sClase
                .Email = oEncabezado.Email
                .ZipCode = ""
                .Telef = oEncabezado.Telef
                .Fax = ""
                .EstadoCod = oClienteFiscal.EstadoCod
                .EstadoDescrip = oClienteFiscal.EstadoDescrip
                .CiudadCod = oClienteFiscal.CiudadCod
                .CiudadDescrip = oClienteFiscal.CiudadDescrip
                .MunicipioCod = oClienteFiscal.MunicipioCod
                .MunicipioDescrip = oClienteFiscal.MunicipioDescrip
                .DigitoVerificador = oClienteFiscal.DigitoVerificador
            End With

            ' Cliente Final
            oTransERP.oClient = oClienteExcel
            oTransERP.Descrip = oClienteExcel.Descrip
            oTransERP.ID3 = oClienteExcel.ID3
            ' Direc1 on the transaction is cut to 60 characters with Left.
            oTransERP.Direc1 = Left(oClienteExcel.Direc1, 60)


            'Referencia
            If sTipo = App.EmbeddedStrings.ReadString(30953) Then
                ' Only the type assigned when the header Tipo matched the first case gets a
                ' reference object, created with an empty HaciendaRespuesta.
                oTransERP.oReferencia = New cReferencia With {
                    .HaciendaRespuesta = ""
                }
            End If

            Return oTransERP
        End With
    End Function

End Class
