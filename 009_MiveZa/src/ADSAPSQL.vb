Imports App
Imports TalteRex.Extensiones
Imports CydeTra.Extensiones.Extensiones

Public Class ADSAPSQL

    Public Shared Function getCliente(oTranERP As CydeTra.cTransERP) As CydeTra.cClient
        Dim sClie As String
        sClie = oTranERP.CodClie

        ' The resource template is filled with the client code and stored in the shared
        ' ConnectionString, which ConnectorSecondary then receives; each method here overwrites
        ' that shared field before its own call.
        SharedServices.ConnectionString = String.Format(My.Resources.ADSAPSQL.declareClienteVarListarCliente, sClie)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.Auxiliares.logConsulta, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)

        Dim oClie As CydeTra.cClient = SharedServices.ConnectorSecondary.Objeto(Of CydeTra.cClient)(SharedServices.ConnectionString)

        Dim iTipo As Integer = 0

        ' Codes 1 and 5 become 0, 2 becomes 1, 4 becomes 2, and 3 or any other value becomes 3;
        ' for example a VIP client stored as 5 ends up with TipoCli 0, which ObtenerDatos reads as
        ' the consumer case.
        Select Case oClie.TipoCli
            Case 1 'Consumidor final
                iTipo = 0
            Case 5 'Consumidor VIP
                iTipo = 0
            Case 2 'Regimen especial
                iTipo = 1
            Case 4  'Gubernamental
                iTipo = 2
                ' Direc2 is folded into Direc1 here because Direc2 is cleared for every client
                ' further down.
                oClie.Direc1 = String.Format(My.Resources.Auxiliares.Direccion, oClie.Direc2, oClie.Direc1)
            Case 3 'Persona juridica
                iTipo = 3
            Case Else ' No definido
                iTipo = 3
        End Select

        ' Only the AB_CXC and RE_CXC transaction types overwrite Clase; any other type keeps the
        ' value loaded with the client.
        Select Case oTranERP.Tipo
            Case "AB_CXC", "RE_CXC"
                oClie.Clase = oTranERP.Tipo
            Case Else
        End Select

        oClie.Direc2 = ""
        ' Writing the mapped code back replaces the stored one, so callers see only the 0 to 3
        ' value, not the original 1 to 5 code.
        oClie.TipoCli = iTipo
        Return oClie
    End Function

    Public Shared Function getDetalles(oTran As CydeTra.cTransERP, oConfig As CydeTra.cConfig) As List(Of CydeTra.cItemTrans)
        ' The line key is built from the header's NroUnico and CodUsua, and the template receives
        ' it twice.
        Dim sNroUnicoC As String = String.Format(My.Resources.ADSAPSQL.formatNroUnicoC, oTran.NroUnico, oTran.CodUsua)
        SharedServices.ConnectionString = String.Format(My.Resources.ADSAPSQL.declareDetallesVarListarDetalleTransaccion, sNroUnicoC, sNroUnicoC)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.Auxiliares.logDetalles, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)
        Dim lItem As List(Of CydeTra.cItemTrans) = SharedServices.ConnectorSecondary.Listas(Of CydeTra.cItemTrans)(SharedServices.ConnectionString)
        Dim lItemFin As New List(Of CydeTra.cItemTrans)
        For Each cItem As CydeTra.cItemTrans In lItem
            Dim iTipoIva As Integer
            ' The three resource tax codes map to types 1, 2 and 3; an unrecognized code gives 0
            ' here, unlike lItemsTransTolItemsTax, which falls back to type 1.
            Select Case cItem.CodTaxs
                Case My.Resources.Auxiliares.codTransC : iTipoIva = 1
                Case My.Resources.Auxiliares.codTransS : iTipoIva = 2
                Case My.Resources.Auxiliares.codTransL : iTipoIva = 3
                Case Else : iTipoIva = 0
            End Select
            cItem.TipoIVA = iTipoIva
            lItemFin.Add(cItem)
        Next
        Return lItemFin
    End Function

    Public Shared Function getEncabezados(oConfig As CydeTra.cConfig, oBuscar As cTransaccion) As List(Of CydeTra.cTransERP)
        Dim bConectado As Boolean = False

        ' Header lookup only runs when the connection file under BaseDirectory exists and
        ' ConnectorSecondary reports itself connected after opening it.
        If IO.File.Exists(FiscalGlobals.BaseDirectory + My.Resources.Auxiliares.archVMAX) Then
            Dim oCnx As TalteRex.cParametrosConexion = SharedServices.ConnectorSecondary.Conexion(FiscalGlobals.BaseDirectory + My.Resources.Auxiliares.archVMAX)
            bConectado = SharedServices.ConnectorSecondary.Conectado
        End If

        If bConectado Then

            Return getTransacciones(oConfig, oBuscar)

        Else
            ' When not connected, the spooler flag is cleared and a blocking message box is shown
            ' before an empty list is returned; ObtenerDatos then gets Nothing from FirstOrDefault
            ' and returns an empty sale.
            FiscalGlobals.SpoolerRunning = False
            MsgBox(My.Resources.Auxiliares.noConsultaSincroEncabezados, MsgBoxStyle.OkOnly, My.Resources.Auxiliares.tituloConsultaSincro)
            Return New List(Of CydeTra.cTransERP)
        End If

    End Function

    ''' <summary>
    ''' Returns one record whose Contado, Credito and Cancel fields ObtenerDatos copies onto the
    ''' header.
    ''' </summary>
    Public Shared Function getPagos(oTran As CydeTra.cTransERP) As CydeTra.cTransERP
        Dim sNroUnicoD As String = String.Format(My.Resources.ADSAPSQL.formatoNroUnicoD, oTran.NroUnico, oTran.CodUsua)
        SharedServices.ConnectionString = String.Format(My.Resources.ADSAPSQL.declarePagosVarListarPagos, sNroUnicoD, sNroUnicoD)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.Auxiliares.logPagos, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)
        Return SharedServices.ConnectorSecondary.Objeto(Of CydeTra.cTransERP)(SharedServices.ConnectionString)
    End Function

    Public Shared Function getTransacciones(oConfig As CydeTra.cConfig, oBuscar As cTransaccion)
        Dim sFechaT As String = My.Resources.ADSAPSQL.formatoSinFecha
        Dim sNroUnicoC As String = ""
        Dim sNroFactC As String = ""
        ' With an empty Numero the search uses the no-date filter and an empty unique number; with
        ' a Numero the date filter is cleared and the number plus Estacion are used, each value
        ' passed twice to the template.
        If oBuscar.Numero.Length > 0 Then
            sNroUnicoC = String.Format(My.Resources.ADSAPSQL.formatNroUnicoC, oBuscar.Numero, oBuscar.Estacion)
            sFechaT = ""
            ' sNroFactC is passed only to the audit log format, not to the lookup template.
            sNroFactC = String.Format(My.Resources.ADSAPSQL.formatNroFactC, oBuscar.Estacion, oBuscar.Numero)
        End If

        SharedServices.ConnectionString = String.Format(My.Resources.ADSAPSQL.declareLisFacVarListarEncabezadoTransaccion, sFechaT, sNroUnicoC, sFechaT, sNroUnicoC)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.Auxiliares.logEncabezados, FiscalGlobals.ErrorLogPath, sNroFactC), SharedServices.ConnectionString)
        Return SharedServices.ConnectorSecondary.Listas(Of CydeTra.cTransERP)(SharedServices.ConnectionString)
    End Function

    ''' <summary>
    ''' The header is read first because client, lines, taxes and payments are all looked up from
    ''' the loaded header rather than from the incoming oDato.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As CydeTra.cCydeTra) As CydeTra.cTransERP
        Dim oDato As CydeTra.cTransERP = oTF.oTransERP
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        ' The search key comes from the incoming transaction: NroUnico as the number and CodUsua
        ' as the station.
        Dim oBuscar As New cTransaccion With {.Numero = oDato.NroUnico, .Estacion = oDato.CodUsua}

        'Encabezado
        Dim oTran As CydeTra.cTransERP = getEncabezados(oConfig, oBuscar).FirstOrDefault
        If oTran Is Nothing Then Return SELBERIX.EmptySale()
        'Cliente
        Dim oClie As CydeTra.cClient = getCliente(oTran)
        'Detalles 
        Dim lItemsTrans As List(Of CydeTra.cItemTrans) = getDetalles(oTran, oConfig)
        'Articulos
        Dim lItemsTax As List(Of CydeTra.cTax) = lItemsTransTolItemsTax(lItemsTrans)
        'Pagos
        Dim oPagos As CydeTra.cTransERP = getPagos(oTran)

        oTran.oClient = oClie
        oTran.lItemsTrans = lItemsTrans
        oTran.lItemsTax = lItemsTax

        ' A mapped TipoCli of 0 (final or VIP consumer) keeps the header's own name, address and
        ' phone; other client types overwrite them with the client's.
        If oClie.TipoCli <> 0 Then
            oTran.Descrip = oClie.Descrip
            oTran.Direc1 = oClie.Direc1
            oTran.Telef = oClie.Telef
        End If

        With oTran
            ' Payment lines are reset to an empty list; only the totals from getPagos are carried
            ' over.
            .lPays = New List(Of CydeTra.cPay)
            .Contado = oPagos.Contado
            .Credito = oPagos.Credito
            .CancelE = oPagos.CancelE
            .CancelT = oPagos.CancelT
            .CancelC = oPagos.CancelC
        End With
        ' The test uses TipoFac of the incoming oDato, not of the header read back.
        If oDato.TipoFac = My.Resources.Auxiliares.notaEntregaDev Then
            oTran.oReferencia = New CydeTra.cReferencia With {.HaciendaRespuesta = My.Resources.Auxiliares.esperaOK}
        End If
        oTran.CodEsta = My.Resources.Auxiliares.codEstablecimiento

        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.Auxiliares.logObtenerDato, FiscalGlobals.ErrorLogPath), oTran.toJson)

        Return oTran

    End Function

    ''' <summary>
    ''' Writes the provider response back to the transaction's row, choosing the table by TipoFac
    ''' and the response column by whether the provider reported an error.
    ''' </summary>
    Public Shared Function putRespuesta(oTF As CydeTra.cCydeTra)
        Dim oTran As CydeTra.cTransERP = oTF.oTransERP
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        Dim oRespProv As CydeTra.cRespProv = oTF.oRespProv

        Dim sTablaDatos As String
        Select Case oTran.TipoFac
            Case My.Resources.Auxiliares.notaEntregaDev : sTablaDatos = My.Resources.Auxiliares.DVCABE
            Case Else : sTablaDatos = My.Resources.Auxiliares.DACABE
        End Select

        Dim sHaciendaRespuesta As String = ""
        Dim sXMLBase64Bytes As String = ""
        Dim sTransBase64Bytes As String = ""
        Dim sColumnaResp As String
        Dim sWSRespuesta As String = ""
        Dim sProveedorRespuesta As String = ""

        ' On success the four document fields are filled and WSRespuesta stays empty; on error
        ' only WSRespuesta is set, so the template always receives all five values, blanks
        ' included.
        If oRespProv.EsError = False Then
            sColumnaResp = My.Resources.Auxiliares.RESP_DOC
            sHaciendaRespuesta = oRespProv.HaciendaRespuesta
            sXMLBase64Bytes = oRespProv.XMLBase64Bytes
            sTransBase64Bytes = oRespProv.TransBase64Bytes
            sProveedorRespuesta = oRespProv.ProveedorRespuesta
        Else
            sColumnaResp = My.Resources.Auxiliares.RESP_ERROR
            sWSRespuesta = oRespProv.WSRespuesta
        End If

        ' Quotes are stripped from every text value before it is placed into the template; the row
        ' is identified by CodUsua and NroUnico.
        SharedServices.ConnectionString = String.Format(My.Resources.ADSAPSQL.updateRespuestas, sTablaDatos, sColumnaResp, sHaciendaRespuesta.deleteQuotes, sXMLBase64Bytes.deleteQuotes, sTransBase64Bytes.deleteQuotes, sProveedorRespuesta.deleteQuotes, sWSRespuesta.deleteQuotes, oTran.CodUsua, oTran.NroUnico)
        Return SharedServices.ConnectorSecondary.Ejecutar(SharedServices.ConnectionString)

    End Function

    ''' <summary>
    ''' Builds one tax entry per non-exempt line; for example a line with the second resource code
    ''' and TotalItem 200 gives MtoTax 10, TGravable 200, TipoIVA 2 and Monto 0, with EsPorct 1.
    ''' </summary>
    Public Shared Function lItemsTransTolItemsTax(lItemsTrans As List(Of CydeTra.cItemTrans)) As List(Of CydeTra.cTax)
        Dim lItemsTax As New List(Of CydeTra.cTax)
        For Each oItem As CydeTra.cItemTrans In lItemsTrans
            ' Lines with EsExento 1 get no tax entry, so the result can be shorter than the input
            ' list.
            If oItem.EsExento = 1 Then
                Continue For
            End If
            Dim dPorcIva As Decimal
            Dim iTipoIva As Integer
            Select Case oItem.CodTaxs
                Case My.Resources.Auxiliares.codTransC : dPorcIva = 7
                    iTipoIva = 1
                Case My.Resources.Auxiliares.codTransS : dPorcIva = 10
                    iTipoIva = 2
                Case My.Resources.Auxiliares.codTransL : dPorcIva = 15
                    iTipoIva = 3
                ' Unknown codes are treated like the first code: rate 7 and type 1.
                Case Else : dPorcIva = 7
                    iTipoIva = 1
            End Select
            Dim oIva As New CydeTra.cTax With {
            .CodSucu = My.Resources.Auxiliares.defCodSucu,
            .TipoFac = oItem.TipoFac,
            .NumeroD = oItem.Numerod,
            .NroLinea = oItem.NroLinea,
            .CodItem = oItem.CodItem,
            .CodTaxs = My.Resources.Auxiliares.ADAPTER_TAX,
            .Monto = 0,
            .MtoTax = dPorcIva,
            .TGravable = oItem.TotalItem,
            .EsReten = 0,
            .TipoIVA = iTipoIva,
            .EsPorct = 1
            }
            lItemsTax.Add(oIva)
        Next
        Return lItemsTax
    End Function

End Class
