Option Explicit On
Imports Newtonsoft.Json
Imports CydeTra
Imports TalteRex.Extensiones
Imports TAC = TalteRex.Extensiones.Extensiones
Imports App

''' <summary>
''' Builds SQL text for invoice, client, tax, payment, correlative and station-control rows and runs
''' it through ConnectorPrimary. Readers map column aliases onto cClient, cTransERP, cPay and
''' similar objects, and writers stamp printer or electronic-invoice results back onto the SAFACT
''' row keyed by CodSucu, TipoFac and NumeroD. Every method first assigns the shared
''' ConnectionString and then reads it back, so these calls depend on running one at a time. The
''' OrdenZ and ORDENL flags link the methods: five spaces in OrdenZ marks a row as pending for
''' getSAFACT and getDocPendientes, upFact moves it to 'PRINT' for putCmdControl, and putErrorFact
''' puts it back to pending. Payment lookups left-join database codes with
''' PrinterDispatcher.LoadPaymentInterface().liPag, comparing codes in upper case.
''' </summary>
Public Class SpoolerQueries

    Public Shared sNumeroP As String

    ''' <summary>
    ''' Loads the client for the transaction's CodClie, aliasing ID3 as PAIS2 and OBSERVA and direc2
    ''' as TEXTO2, then patches the result in three ordered steps: it fills a placeholder client
    ''' from the transaction, blanks out a client that was not found, and adds fiscal type data for
    ''' a one-letter Observa.
    ''' </summary>
    Public Shared Function getClient(oTrERP As cTransERP) As cClient
        ConnectionString = $"SELECT int_cliemae.*,ID3 as PAIS2, direc2 as TEXTO2, ID3 as OBSERVA from int_cliemae where int_cliemae.CODCLIE = '{oTrERP.CodClie}' "
        Dim oCli As cClient = ConnectorPrimary.Objeto(Of cClient)(ConnectionString)
        ' A Descrip starting with "*" marks a client whose real identity travels with the
        ' transaction, so the name, address lines, ID3 and phone are taken from oTrERP. Left
        ' returns "" for a Nothing Descrip, so a null name does not throw here.
        If Left(oCli.Descrip, 1) = "*" Then
            With oCli
                .Descrip = oTrERP.Descrip
                .Direc1 = oTrERP.Direc1
                .Direc2 = oTrERP.Direc2
                .Direc3 = oTrERP.Direc3
                .ID3 = oTrERP.ID3
                .Telef = oTrERP.Telef
            End With
        End If
        ' When no CodClie was mapped, every field gets an empty or zero default and ID3 gets a
        ' fixed placeholder, so later string handling does not meet Nothing.
        If (oCli.CodClie Is Nothing) Then
            With oCli
                .CodClie = ""
                .Descrip = ""
                .ID3 = "V000000000"
                .TipoID = 0
                .TipoID3 = 0
                .TipoCli = 0
                .DescripExt = ""
                .Clase = ""
                .Direc1 = ""
                .Direc2 = ""
                .Direc3 = ""
                .Email = ""
                .ZipCode = ""
                .Telef = ""
                .Fax = ""
                .EstadoCod = 0
                .EstadoDescrip = ""
                .CiudadCod = 0
                .CiudadDescrip = ""
                .MunicipioCod = 0
                .MunicipioDescrip = ""
                .Observa = ""
                .DigitoVerificador = 0
                .EsMoneda = 0
            End With
        End If
        ' With a Nothing Observa the ?. comparison gives Nothing and the block is skipped. Only
        ' the single letters listed below trigger the fiscal lookup, and it copies just TipoID3
        ' and TipoCli. For example, Observa "J" calls getClienteDatosFiscalesPan("J").
        If oCli.Observa?.Length = 1 Then
            Select Case oCli.Observa
                Case "E", "J", "V", "P", "I"
                    Dim oCliPan As CydeTra.cClient = FiscalCatalog.getClienteDatosFiscalesPan(oCli.Observa)
                    oCli.TipoID3 = oCliPan.TipoID3
                    oCli.TipoCli = oCliPan.TipoCli
            End Select
        End If
        Return oCli
    End Function

    ''' <summary>
    ''' Reads the e-mail stored as DIREC1 in the extra client table SACLI&lt;n&gt;, where n is
    ''' TablaAdic from getSAAGRUPOSAliasGrp. With TablaAdic 3 the query joins SACLI3 on CodClieAlt;
    ''' with 0 it returns "" and runs no query.
    ''' </summary>
    Public Shared Function getClientEmailFEL(sCodClie) As String
        Dim iTab As Integer = getSAAGRUPOSAliasGrp("SASCLIE", "SACLI").TablaAdic
        Dim sAlias As String = $"{iTab}"
        If iTab = 0 Then Return ""
        ConnectionString = $"select SACLI{sAlias}.DIREC1 as EmailFEL from int_cliemae,SACLI{sAlias} where int_cliemae.CODCLIE = '{sCodClie}' and SACLI{sAlias}.CodClie = int_cliemae.CodClieAlt "
        Return ConnectorPrimary.Objeto(Of cClient)(ConnectionString).EmailFEL
    End Function

    ''' <summary>Devuelve el numero de la NC a aplicar identificar a la factura origen, devuelve tambien la serie anterior</summary>
    Public Shared Function getNroNC(oTrERP As cTransERP) As cReferencia
        Dim [oR] As New cReferencia
        ' Finds the source invoice through NumeroR: the SAFACT row whose NumeroD equals the
        ' transaction's NumeroR supplies Refere as NumeroF and Notas10 as NumeroP.
        ConnectionString = $"select Refere as NumeroF, Notas10 as NumeroP from safact where codsucu = '{oTrERP.CodSucu}' and numerod = '{oTrERP.NumeroR}' "
        [oR] = ConnectorPrimary.Objeto(Of cReferencia)(ConnectionString)
        ' A NumeroF shorter than 3 characters is replaced by an eight-zero reference dated now. A
        ' Nothing NumeroF makes the ?. comparison Nothing, so it skips this block and is handled
        ' in the Try below.
        If [oR].NumeroF?.Length < 3 Then
            With [oR]
                .NumeroF = "00000000"
                .NumeroP = "00000000"
                .Fecha = Now
            End With
        End If
        Try
            ' Reached only when NumeroF is Nothing. This zero reference also carries the
            ' transaction's Notas10 as ProveedorRespuesta, which the zero reference built by the
            ' Catch does not.
            If [oR].NumeroF Is Nothing Then
                Return New cReferencia With {.NumeroF = "00000000", .NumeroP = "00000000", .Fecha = Now, .ProveedorRespuesta = oTrERP.Notas10}
            End If
        Catch ex As Exception
            TextLogger.TXTLogJson($"getNroNC {ex.Message} {ex.StackTrace}")
            Return New cReferencia With {.NumeroF = "00000000", .NumeroP = "00000000", .Fecha = Now}
        End Try
        Return [oR]
    End Function

    ''' <summary>Devuelve el numero de la NC a aplicar identificar a la factura origen, devuelve tambien la serie anterior</summary>
    Public Shared Function getNroNC(oNumero As String) As cReferencia
        Dim [oR] As New cReferencia
        ' Looks up by document number alone, across all branches, and returns the mapped row as it
        ' is, without the zero defaults used by the other overload.
        ConnectionString = $"select Refere as NumeroF, Notas10 as NumeroP from safact where numerod = '{oNumero}' "
        Return ConnectorPrimary.Objeto(Of cReferencia)(ConnectionString)
    End Function

    ''' <summary>Devuelve una lista de pagos de una factura</summary>
    Public Shared Function getSAIPAVTA(oTF As cCydeTra) As List(Of cPay)
        ' Collects the payments of one invoice from two payment sources and enriches them with the
        ' printer payment interface. The configuration lookups that run before the Try throw
        ' instead of returning an empty list.
        Dim oTran As cTransERP = oTF.oTransERP
        Dim oConf As cConfig = oTF.oConfig
        Dim sCodSucu As String = "", sDeposito As String = "", sCodCaja As String = "", sSucu As String = "", iTpoTran As String = "", sNumFac As String = ""
        ConnectionString = $"SELECT OBSERVA FROM SACONF"
        ' The deposit code is the first column of the first SACONF row; an empty SACONF raises an
        ' error here.
        sDeposito = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)
        ' The same query runs three times, and each run reads one column of its first row: the
        ' branch, the user type (stored in sSucu) and the cash register.
        ConnectionString = $"select codsucu,codTUsua, codcaja  from int_usuaempr where codsucu = '{oTran.CodSucu}' and codTUsua = '{oTran.TipoFac}' "
        sCodSucu = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)
        sSucu = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(1)
        sCodCaja = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(2)
        ConnectionString = $"select codsucu, codTUsua, numerod   from safact where codsucu = '{oTran.CodSucu}' and codTUsua = '{oTran.TipoFac}' AND numerod= '{oTran.NumeroD}'"
        sNumFac = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(2)
        ' Unions two payment sources. FACAFO rows are matched by IDREFER
        ' "<branch>_<type>_<number>" and by an IDPAGO LIKE pattern that ends in five
        ' single-character wildcards; because "_" is itself a LIKE wildcard, the separators match
        ' any character, and iTpoTran is always "". FACAVT rows are matched by branch, type and
        ' number. UNION drops identical rows. For example, branch "00001", type "FA" and number
        ' "123" give IDREFER '00001_FA_123'.
        ConnectionString = $"SELECT FC_CODI as PagoCod, FC_NUME as PagoNro, FC_DESC as PagoDescrip, FC_MONT as PagoMonto, FC_FCPI as IntPDescrip, FC_INST as  TipoIns, FC_FCTC as Factor, FC_FCMX as MontoMEx 
                FROM FACAFO WHERE IDREFER = '{sCodSucu}_{sSucu}_{sNumFac}' AND IDPAGO LIKE '{sCodSucu}_{sDeposito}_{sCodCaja}_{iTpoTran}_____'  
                union 
                SELECT FCAVTA_CODI as PagoCod, FCAVTA_NUME as PagoNro, FCAVT_DESC as PagoDescrip, FCAVT_MONT as PagoMonto, FCAVT_FCPI as IntPDescrip, FCAVT_INST as TipoIns, FCAVT_FCTC as Factor, FCAVT_FCMX as MontoMEx FROM FACAVT 
                WHERE FCAVT_CODS = '{sCodSucu}' AND FCAV_TIPOC = '{oTran.TipoFac}'  AND FCAVTA_NUME = '{oTran.NumeroD}' "
        Dim liPagos = ConnectorPrimary.Listas(Of cPay)(ConnectionString)
        Try
            If liPagos.Count > 0 Then
                ' A left join of the database payments with the interface entries, keyed on
                ' upper-cased codes. A Nothing PagoCod makes ToUpper throw, which the Catch turns
                ' into an empty list.
                Dim liPagosPgCod_Ips = liPagos.GroupJoin(
                                               PrinterDispatcher.LoadPaymentInterface().liPag, Function(pagdb) pagdb.PagoCod.ToUpper(),
                                               Function(cip As CydeTra.cIntTarImpFiscal) cip.CodIP.ToUpper(),
                                               Function(pagdb, ips) New With {pagdb, .children = ips})
                ' DefaultIfEmpty keeps payments that have no interface match and leaves ip as
                ' Nothing for them. Matched payments take their number, code, description and IGTF
                ' flag from the interface; the amount, factor and foreign amount always come from
                ' the database. A code that matches two interface entries produces two cPay rows.
                Return liPagosPgCod_Ips.SelectMany(
                        Function(x) x.children.DefaultIfEmpty(),
                        Function(pagdb, ip) New cPay() With {
                                        .PagoNro = If(ip Is Nothing, pagdb.pagdb.PagoNro, ip.Nro),
                                        .PagoCod = If(ip Is Nothing, pagdb.pagdb.PagoCod, ip.CodIP),
                                        .PagoDescrip = If(ip Is Nothing, pagdb.pagdb.PagoDescrip, ip.Descrip),
                                        .PagoMonto = pagdb.pagdb.PagoMonto,
                                        .IGTF = Not ip Is Nothing AndAlso ip.IGTF,
                                        .IntPDescrip = pagdb.pagdb.IntPDescrip,
                                        .TipoIns = pagdb.pagdb.TipoIns,
                                        .Factor = pagdb.pagdb.Factor,
                                        .MontoMEx = pagdb.pagdb.MontoMEx}).ToList
            Else
                Return New List(Of cPay)
            End If
        Catch ex As Exception
            TextLogger.TXTLogJson($"getSAIPAVTA {ex.Message} {ex.StackTrace}")
            Return New List(Of cPay)
        End Try

    End Function

    ''' <summary>Devuelve una lista de serioales asociada al renglon de una factura (Seriales como lotes)</summary>
    Public Shared Function getSASEPRFAC(oTrERP As cTransERP) As List(Of cItemSerial)
        ' Serial or lot lines of the document. COALESCE turns a NULL line number or quantity into
        ' 0, so these numeric fields map without nulls.
        ConnectionString = $"SELECT NumeroD, CodSucu, CodTUsua as TIPO_DOC, NumeroD as NUMERO_DOC, CodItem, CodUnid, coalesce(RenglonD, 0) as Renglon, CodLote, coalesce(Cantidad, 0) as Cantidad, FechaR 
                FROM  SASEPRFAC 
                WHERE CodSucu = '{oTrERP.CodSucu}' and CodTUsua = '{oTrERP.TipoFac}' and NumeroD = '{oTrERP.NumeroD}' "
        Return ConnectorPrimary.Listas(Of cItemSerial)(ConnectionString)
    End Function

    ''' <summary>Devuelve una lista de Taxes asociada al renglon de una factura</summary>
    Public Shared Function getSATAXITF(oTrERP As cTransERP) As List(Of cTax)
        ' A document with no tax amount returns an empty list without querying. For example,
        ' MontoImp 0 gives no cTax, even if SATAXITF has rows for it.
        If oTrERP.MontoImp = 0 Then Return New List(Of cTax)
        ConnectionString = $"SELECT TAX_CODI as CodTaxs, TAX_DESC as Descrip , TAX_PORC as Porcentaje, TAX_BASE as BaseImpo, TAX_MONT as Monto, TAX_NUME as Renglon 
                FROM  SATAXITF 
                WHERE CodSucu = '{oTrERP.CodSucu}' and TipoFac = '{oTrERP.TipoFac}' and numerod = '{oTrERP.NumeroD}' "
        Return ConnectorPrimary.Listas(Of cTax)(ConnectionString)
    End Function

    ''' <summary>Devuelve una lista de Taxes asociada a la transaccion de Venta</summary>
    Public Shared Function getSATAXVTA(oTrERP As cTransERP) As List(Of cTax)
        ' Same shortcut as getSATAXITF: MontoImp 0 means no query and an empty list, regardless of
        ' what SATAXVTA holds.
        If oTrERP.MontoImp = 0 Then Return New List(Of cTax)
        ConnectionString = $"SELECT TAXVTA_CODI as CodTaxs, TAXVTA_DESC as Descrip,TAXVTA_PORC as Porcentaje, TAXVTA_BASE as BaseImpo, TAXVTA_MONT as Monto, TAXVTA_NUME as Renglon 
                FROM  SATAXVTA 
                WHERE CodSucu = '{oTrERP.CodSucu}' and TipoFac = '{oTrERP.TipoFac}' and numerod = '{oTrERP.NumeroD}' "
        Return ConnectorPrimary.Listas(Of cTax)(ConnectionString)
    End Function

    ''' <summary>Devuelve una lista de Items asociada a una factura</summary>
    Public Shared Function getITEMFAC(oTrERP As cTransERP) As List(Of cItemTrans)
        ' GRAVADO is selected a second time as EsExento, ahead of all the columns, so cItemTrans
        ' receives it under that name.
        ConnectionString = $"SELECT GRAVADO as EsExento, * 
                FROM ITEMFAC WHERE CodSucu = '{oTrERP.CodSucu}' and TipoFac = '{oTrERP.TipoFac}' and numerod = '{oTrERP.NumeroD}' "
        Return ConnectorPrimary.Listas(Of cItemTrans)(ConnectionString)
    End Function

    ''' <summary>Actualiza la Aplicacion para Anular una Transaccion</summary>
    Public Shared Function putAnularTransaccion(iNroUnico As Integer)
        ' Marks the Apps row by its numeric key; the key goes into the SQL unquoted. There is no
        ' declared return type, so Ejecutar's result comes back as Object.
        ConnectionString = $"update Apps set update03 = 'SERIAL_INACTIVO'  where nrounico = {iNroUnico} "
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    ''' <summary> Trunca la tabla SAFACT </summary>
    Public Shared Function truncateSAFACT()
        ' Empties safact and then sadocor. The first result is kept in bRes, but only the sadocor
        ' result is returned.
        ConnectionString = "truncate table safact"
        Dim bRes As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)
        ConnectionString = "truncate table sadocor"
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    ''' <summary> Actualiza la Factura con la información de la factura electronica </summary>
    Public Shared Function putCorrelativoFacturaElectronica(sCodSucu As String, sFieldname As String, sNumeroFiscal As String, sTipoCxc As String, sNumeroD As String, sTipoFac As String) As TalteRex.cRespTran
        ' One batch, run as a transaction. The CORREL parameter "<branch>_<field>" gets the value
        ' "<branch>_<field>_<fiscal>", and the invoice gets the fiscal number in Notas10, OrdenC,
        ' ObjetoU, Notas9, Notas1 and Notas2. ObjetoU is first set to sNumeroD and later
        ' overwritten with the fiscal number. The last statement touches only sTipoCxc rows whose
        ' REFERE already equals the fiscal number. For example, branch "00001", field "FACT" and
        ' fiscal "500" set parameter '00001_FACT' to '00001_FACT_500'.
        ConnectionString = $"UPDATE CORREL set VALUE_STR = '{sCodSucu}_{sFieldname}_{sNumeroFiscal}' where [PARAMETER] = '{sCodSucu}_{sFieldname}'; 
            UPDATE SAFACT set Notas10 = '{sNumeroFiscal}', ObjetoU = '{sNumeroD}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoFac}'; 
            UPDATE SAFACT set OrdenC = '{sNumeroFiscal}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoFac}'; 
            UPDATE SAFACT set ObjetoU = '{sNumeroFiscal}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoFac}'; 
            UPDATE SAFACT set Notas9 = '{sNumeroFiscal}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoFac}';
            UPDATE SAFACT set Notas1 = '{sNumeroFiscal}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoFac}';       
            UPDATE SAFACT set Notas2 = '{sNumeroFiscal}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoFac}';
            UPDATE SAFACT set Notas5 = '{sNumeroFiscal}' WHERE CodSucu = '{sCodSucu}' AND NumeroD = '{sNumeroD}' AND TipoFac = '{sTipoCxc}' AND REFERE = '{sNumeroFiscal}';"
        Return ConnectorPrimary.Transaccion(ConnectionString)
    End Function

    ''' <summary>Actualiza la Factura con la información de IGTF</summary>
    Public Shared Function putIGTF(oTF As cCydeTra, lPaysN As List(Of cPay)) As TalteRex.cRespTran
        ' Adds the IGTF amount to one invoice and, when payments exist, records the first one in
        ' SAIPAVTA, inside one explicit SQL transaction.
        Dim oTrERP As cTransERP = oTF.oTransERP
        Dim MtoIGTF As Decimal = oTrERP.MtoIGTF
        Dim tGravableI As Decimal = oTrERP.TGravableIGTF
        ' When MutiplicarFactor is set, both amounts are divided by Factor. For example, MtoIGTF
        ' 30 with Factor 10 stores 3.
        If oTF.oConfig.MutiplicarFactor Then
            MtoIGTF = oTrERP.MtoIGTF / oTrERP.Factor
            tGravableI = oTrERP.TGravableIGTF / oTrERP.Factor
        End If
        Dim iRen As String = ""
        ' The next line number is the highest RENGL_ITEM plus one, or 1 when SAITEMFAC is empty;
        ' it is read back as a String.
        ConnectionString = "SELECT coalesce(max(RENGL_ITEM),0)+1 as RENGL_ITEM FROM SAITEMFAC"
        iRen = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)

        Dim sTipoInst As String = ""
        ' Only the first payment is used. Its code goes into a SAIPAVTA row with fixed card and
        ' bank keys and a zero amount.
        If lPaysN.Count > 0 Then
            Dim oPay As cPay = lPaysN.First

            sTipoInst = $"INSERT INTO SAIPAVTA (FCAVTA_NUME, FCAVTA_CODI, FCAVT_FECH, FCAVT_CLAV_TCRE, FCAVT_NRO_TARJ, FCAVT_CLAV_BANC, FCAVT_DESC, FCAVT_ACTI, FCAVT_INST, FCAVTA_MONT) 
                          VALUES ({iRen}, '{oPay.PagoCod}', '{oTrERP.FechaE.stFechaSQL}', '00', '01', '01', 'PANTALLA MAGNETICA VENEZOLANA', 'S', '', 0)"
        End If

        ' The CTE narrows the update to the one invoice. Without a payment row the IGTF amount is
        ' added to MtoTotal; with one it is added to CancelT instead. For example, MtoIGTF 3 and
        ' no payments give MtoTotal +3 and CancelT +0. OrdenC is reset to seven spaces.
        ConnectionString = $"BEGIN TRANSACTION [Tran1]; 
		    WITH F AS (SELECT * FROM SAFACT Where CodSucu = '{oTrERP.CodSucu}' and TipoFac = '{oTrERP.TipoFac}' and numerod = '{oTrERP.NumeroD}')
		    UPDATE F set MtoTGrav = {TAC.stNFI(MtoIGTF)}, OrdenC='       ', MtoTotal = MtoTotal + {If(sTipoInst.Length = 0, TAC.stNFI(MtoIGTF), 0)}, 
                        CancelT = CancelT + {If(sTipoInst.Length > 0, TAC.stNFI(MtoIGTF), 0)}, TGravableIGTF = {TAC.stNFI(tGravableI)};
            {sTipoInst}
            
		    COMMIT TRANSACTION [Tran1]"
        Return ConnectorPrimary.Transaccion(ConnectionString)
    End Function

    ''' <summary>Dejar en Blanco el Pendiente de Enviar de los Registros a Reenviar </summary>
    Public Shared Function putResetNoEnviada(sCodSucu As String) As Int16
        ' Clearing Num01 on the branch's flagged Apps rows puts them back in the Num01-NULL set
        ' that getTotalApp_SAFACT_Imagen selects. The Ejecutar result is returned as Int16 and
        ' logged.
        ConnectionString = $"UPDATE Apps set Num01 = Null where codsucu = '{sCodSucu}' and NUM01 = 1"
        putResetNoEnviada = ConnectorPrimary.Ejecutar(ConnectionString)
        TextLogger.TXTLogJson($"putResetNoEnviada. despues: {putResetNoEnviada} pendientes para reenviar")
    End Function

    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal; Nothing becomes "". For
    ''' example, O'Brien becomes O''Brien.
    ''' </summary>
    Private Shared Function SqlTexto(sValor As String) As String
        Return If(sValor, "").Replace("'", "''")
    End Function

    ''' <summary>Graba la transaccion en las tablas fiscales asociadas</summary>
    Public Shared Function putTransaccion(oTran As cTransERP) As TalteRex.cRespTran
        ' Writes the header and one SAITEMFAC row per item in a single batch, after first trying
        ' to create the SA schema.
        upTablasNotSA()
        ' This fragment is pasted verbatim into the SET list after Direc2. NumeroD goes in
        ' unquoted.
        Dim sOR As String = $"ObjetoR
        ,0 as EsError,	0 as EsAnulado,	0 as Trabajand, '' as HaciendaRespuesta, '' as ProveedorCodigo,	'' as ProveedorRespuesta,		''  as DefICMS,
        0 as OtrosMont, 0 as MontoPagado, 0 as MontoCambio, 0 as MtoTotalE, 0 as MtoTotalT, 
        0 as MtoTotalD, 0 as MtoTotalC, 0 as MtoTotalR,		
        {oTran.NumeroD} as NumeroD,						
        '' as Notas8, '' as Notas9,	"
        ' With an empty NumeroD the fragment is replaced, and TipoN depends on TipoFac: "FA" gives
        ' "NC", "NC" and "NE" give "". CodEsta "MCC2" changes only "FA", to "COOR_PFC". For
        ' example, TipoFac "FA" with CodEsta "MCC2" yields 'COOR_PFC' as TipoN.
        If oTran.NumeroD.Length = 0 Then
            Dim TipoN = ""
            Select Case oTran.TipoFac
                Case "FA"
                    TipoN = "NC"
                Case "NC"
                    TipoN = ""
                Case "NE"
                    TipoN = ""
            End Select
            If oTran.CodEsta = "MCC2" Then
                Select Case oTran.TipoFac
                    Case "FA"
                        TipoN = "COOR_PFC"
                    Case "NC"
                        TipoN = ""
                    Case "NE"
                        TipoN = ""
                End Select
            End If

            sOR = $"Refere as ObjetoR, '{TipoN}' as TipoN, 1 as ADMPRECIOS, 0 as INCLUIDO, 0 as IMPUESTOLUJO, '' as REGSENIAT, 
                    '' as FACT_ORIGEN, '' as MANPRE_TASA,	0 as MANPRE_IMPO,
                    '' as FECHA_ANT_RPDIF,		'' as TRANSNRO_RPDIF, '' as FECHA_REGIS_ME_RPDIF, 0 as FACTOR_CAMBIO_RPDIF,	'' as FACTOR_ENLACE_RPDIF,	'' as FACTOR_ENLAZADOR_RPDIF,	
                    '' as OPER_ANUL_RPDIF,  0 as TASA_CAMBIO_RPDIF,		0 as MONTO_RPDIF,	1 as RPT_DIF,		
                    0 as MontoIGAE,	0 as MontoIRAE,		0 as MontoIMAE,		0 as MontoLUAE,		 0 as CountIGAE,	0 as CountIRAE,	0 as CountIMAE,		0 as CountLUAE, "
        End If
        ' For each address line the longer of the transaction's and the client's text is kept. A
        ' tie, or a Nothing on either side, makes the comparison Nothing or False, and the
        ' client's value wins. For example, "Av 1" (4) against "Avenida 1" (9) keeps the client's
        ' line.
        oTran.Direc1 = If(oTran.Direc1?.Length > oTran.oClient.Direc1?.Length, oTran.Direc1, oTran.oClient.Direc1)
        oTran.Direc2 = If(oTran.Direc2?.Length > oTran.oClient.Direc2?.Length, oTran.Direc2, oTran.oClient.Direc2)
        ' The transaction's ID3 is kept only if it is longer. Otherwise the client's ID3 is joined
        ' with its check digit; for example, client "J123" with digit 4 against a transaction
        ' "J12" gives "J1234".
        oTran.ID3 = If(oTran.ID3?.Length > oTran.oClient.ID3?.Length, oTran.ID3, $"{oTran.oClient.ID3}{oTran.oClient.DigitoVerificador}")

        ConnectionString = $"update SAFACT set CodSucu='{SqlTexto(oTran.CodSucu)}', TipoFac='{SqlTexto(oTran.TipoFac)}', NumeroD='{SqlTexto(oTran.NumeroD)}', Descrip='{SqlTexto(oTran.Descrip)}', ID3='{SqlTexto(oTran.ID3)}', MONEDA='{oTran.ONumero}',
        Direc1='{SqlTexto(oTran.Direc1)}', Direc2='{SqlTexto(oTran.Direc2)}', {sOR},
        FechaE={oTran.FechaE.stFechaSQL}, Telef='{SqlTexto(oTran.Telef)}', NumeroR='{SqlTexto(oTran.NumeroR)}', MtoTotal={TAC.stNFI(oTran.MtoTotal)}, NroCtrol='{oTran.NroCtrol}', CodUsua='{SqlTexto(oTran.CodUsua)}', CodVend='{SqlTexto(oTran.CodVend)}',
        CancelE={TAC.stNFI(oTran.CancelE)}, CancelT={TAC.stNFI(oTran.CancelT)}, CancelC={TAC.stNFI(oTran.CancelC)}, CancelI={TAC.stNFI(oTran.CancelI)}, CancelA={TAC.stNFI(oTran.CancelA)},
        Contado={TAC.stNFI(oTran.Contado)}, Credito={TAC.stNFI(oTran.Credito)}, FechaV={oTran.FechaV.stFechaSQL}, Descuentos={TAC.stNFI(oTran.Descuentos)}, DescuentosParcial={TAC.stNFI(oTran.DescuentosParcial)},
        Fletes={TAC.stNFI(oTran.Fletes)}, Monto={TAC.stNFI(oTran.Monto)}, TGravable={TAC.stNFI(oTran.TGravable)}, TExento={TAC.stNFI(oTran.TExento)}, MontoImp={TAC.stNFI(oTran.MontoImp)}, RetenIVA = '{TAC.stNFI(oTran.RetenIVA)}',
        Notas1='{SqlTexto(oTran.Notas1)}', Notas2='{SqlTexto(oTran.Notas2)}', Notas3='{SqlTexto(oTran.Notas3)}', Notas4='{SqlTexto(oTran.Notas4)}', Notas5='{SqlTexto(oTran.Notas5)}', Notas6='{SqlTexto(oTran.Notas6)}', Notas7='{SqlTexto(oTran.Notas7)}', 
        Notas8='{SqlTexto(oTran.Notas8)}', Notas9 = '{SqlTexto(oTran.Notas9)}', Notas10 = '{SqlTexto(oTran.Notas10)}', CodClie='{SqlTexto(oTran.CodClie)}', OrdenC = '{SqlTexto(oTran.OrdenC)}', CodEsta = '{SqlTexto(oTran.CodEsta)}', ProveedorRespuesta = '{SqlTexto(oTran.ProveedorRespuesta)}'; "
        ConnectionString &= vbCrLf

        For Each oItemT As cItemTrans In oTran.lItemsTrans
            ' Quotes are removed from the full description, which is then cut into 40-character
            ' chunks. Chunks 0 to 9 fill DESCRI and DESCR1 to DESCR9 through lGetValue, whose
            ' output is placed in VALUES without quotes around it.
            Dim vSDescri As List(Of String) = TAC.deleteQuotes(oItemT.DescripCompleta).SplitXChar(40).ToList

            ConnectionString &= $"
            insert into SAITEMFAC (CodItem, NroLinea, DESCRI, DESCR1, DESCR2, DESCR3, DESCR4, DESCR5, DESCR6, DESCR7, DESCR8, DESCR9, Deposito, Cantidad, 
            Precio, Descuento, PriceO, TotalItem, GRAVADO, DEsSeri)
            values('{oItemT.CodItem}', {oItemT.NroLinea}, {vSDescri.lGetValue(0)},
            {vSDescri.lGetValue(1)}, {vSDescri.lGetValue(2)}, {vSDescri.lGetValue(3)}, {vSDescri.lGetValue(4)}, {vSDescri.lGetValue(5)}, {vSDescri.lGetValue(6)}, {vSDescri.lGetValue(7)}, {vSDescri.lGetValue(8)}, {vSDescri.lGetValue(9)}, 
            '{oItemT.Refere}', {TAC.stNFI(oItemT.Cantidad)}, {TAC.stNFI(oItemT.Precio)}, {TAC.stNFI(oItemT.Descuento)}, {TAC.stNFI(oItemT.PriceO)}, {TAC.stNFI(oItemT.TotalItem)}, '{oItemT.EsExento}', '{oItemT.DEsSeri}'); 
            "
        Next
        ' The header update and all the item inserts go to the server as one Transaccion call.
        Return ConnectorPrimary.Transaccion(ConnectionString)
    End Function

    ''' <summary>Graba la transaccion en las tablas fiscales asociadas</summary>
    Public Shared Function putTransaccionSinItems(oTran As cTransERP) As TalteRex.cRespTran
        ' The same header update without items and without merging the client's address or ID3.
        ' Referen is set to NumeroD, which is what getTransDB(sGUID) searches. ObjetoR gets
        ' ONumero as a quoted literal.
        upTablasNotSA()
        ConnectionString = $"update SAFACT set CodSucu='{SqlTexto(oTran.CodSucu)}', TipoFac='{SqlTexto(oTran.TipoFac)}', NumeroD='{SqlTexto(oTran.NumeroD)}', Descrip='{SqlTexto(oTran.Descrip)}', Referen='{SqlTexto(oTran.NumeroD)}',
        FechaE={oTran.FechaE.stFechaSQL}, ID3='{SqlTexto(oTran.ID3)}', Direc1='{SqlTexto(oTran.Direc1)}', Direc2='{SqlTexto(oTran.Direc2)}', Telef='{SqlTexto(oTran.Telef)}', NumeroR='{SqlTexto(oTran.NumeroR)}', MtoTotal={TAC.stNFI(oTran.MtoTotal)}, NroCtrol='{oTran.NroCtrol}', CodUsua='{SqlTexto(oTran.CodUsua)}', CodVend='{SqlTexto(oTran.CodVend)}',
        CancelE={TAC.stNFI(oTran.CancelE)}, CancelT={TAC.stNFI(oTran.CancelT)}, CancelC={TAC.stNFI(oTran.CancelC)}, CancelI={TAC.stNFI(oTran.CancelI)}, CancelA={TAC.stNFI(oTran.CancelA)},
        Contado={TAC.stNFI(oTran.Contado)}, Credito={TAC.stNFI(oTran.Credito)}, FechaV={oTran.FechaV.stFechaSQL}, Descuentos={TAC.stNFI(oTran.Descuentos)}, DescuentosParcial={TAC.stNFI(oTran.DescuentosParcial)},
        Fletes={TAC.stNFI(oTran.Fletes)}, Monto={TAC.stNFI(oTran.Monto)}, TGravable={TAC.stNFI(oTran.TGravable)}, TExento={TAC.stNFI(oTran.TExento)}, MontoImp={TAC.stNFI(oTran.MontoImp)}, RetenIVA='{TAC.stNFI(oTran.RetenIVA)}',
        ObjetoR='{oTran.ONumero}', Notas1='{SqlTexto(oTran.Notas1)}', Notas2='{SqlTexto(oTran.Notas2)}', Notas3='{SqlTexto(oTran.Notas3)}', Notas4='{SqlTexto(oTran.Notas4)}', Notas5='{SqlTexto(oTran.Notas5)}', Notas6='{SqlTexto(oTran.Notas6)}', Notas7='{SqlTexto(oTran.Notas7)}', Notas8='{SqlTexto(oTran.Notas8)}', Notas9='{SqlTexto(oTran.Notas9)}', Notas10 = '{SqlTexto(oTran.Notas10)}', CodClie='{SqlTexto(oTran.CodClie)}', OrdenC = '{SqlTexto(oTran.OrdenC)}', CodEsta = '{SqlTexto(oTran.CodEsta)}', ProveedorRespuesta = '{SqlTexto(oTran.ProveedorRespuesta)}'; "
        Return ConnectorPrimary.Transaccion(ConnectionString)
    End Function

    Public Shared Sub upTablasNotSA()
        ' Runs CREATE SCHEMA [SA] and discards the response. Where the schema already exists, the
        ' server rejects the statement and that error is ignored.
        ConnectionString = "CREATE SCHEMA [SA]"
        Dim oRes As TalteRex.cRespTran = ConnectorPrimary.Transaccion(ConnectionString)
    End Sub

    Public Shared Function getSAAGRUPOSAliasGrp(sTablaSA As String, sTablaAdic As String) As cSAAGRUPOSAliasGrp
        ' CorrelI is CRECOR, or 10 when it is NULL; Valor is CRECOR + 1, or 1 when it is NULL.
        ' Both the CodGrup and the TITGRID filters use sTablaAdic.
        ConnectionString = $"SELECT COALESCE(CRECOR, 10) as CorrelI, (COALESCE(CRECOR, 0) + 1) as Valor FROM SAAGRUPOS where CodGrup = '{sTablaAdic}' and TITGRID = '{sTablaAdic}'"
        Dim siNroT As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        Dim iExisteTabla As Integer = 0
        ' Reads the first row; an empty result throws here.
        Dim iValor As Integer = siNroT.AsEnumerable()(0)(0)
        Dim iValorNext As Integer = siNroT.AsEnumerable()(0)(1) + 1
        ' The probe runs only when CRECOR is 0. Then iValor is 0, Valor is 1 and iValorNext is 2,
        ' so for "SASCLIE" the probe counts rows of SASCLIE2 under a WHERE that is never true.
        If iValor = 0 And iValorNext > 0 Then
            Dim sNumeroTabla As String = $"{iValorNext}"
            ConnectionString = $"SELECT Count(*) TablaAdicTXT FROM {sTablaSA}{sNumeroTabla} WHERE 0 = 1 "
            iExisteTabla = ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)
        End If
        Dim oAlias As New cSAAGRUPOSAliasGrp
        With oAlias
            ' TablaAdic is CorrelI and TablaAdicUlt is Valor, not iValorNext. For example, a NULL
            ' CRECOR gives TablaAdic 10 and TablaAdicUlt 1.
            .TablaAdic = siNroT.AsEnumerable()(0)(0)
            .TablaAdicUlt = siNroT.AsEnumerable()(0)(1)
            .TablaAdicExiste = If(iExisteTabla = 0, False, True)
        End With
        Return oAlias
    End Function

    Public Shared Function getAppFE() As cAppFE
        ' TOP(1) has no ORDER BY, so the row read is whichever one the server returns first.
        ' Interpolation turns DBNull values into "".
        ConnectionString = "select top(1) CRECOR as FE, REGISTRO as Fiscasl from sassegval"
        Dim oT As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        Dim oAppFE As New cAppFE
        With oAppFE
            .ElectronicInvoiceId = $"{oT.AsEnumerable()(0)(0)}"
            .Fiscasl = $"{oT.AsEnumerable()(0)(1)}"
        End With
        Return oAppFE
    End Function

    Public Shared Function putMigrarDatos(oAppFE As cAppFE) As Int32
        ' Replaces the old identifier with the new one in CRECOR and REGISTRO. Both values are
        ' spliced unquoted, so they must be numeric text; the empty strings getAppFE yields for
        ' NULLs produce SQL the server rejects.
        ConnectionString = $"UPDATE sassegval set CRECOR = {oAppFE.Fiscasl} where CRECOR    = {oAppFE.ElectronicInvoiceId}
        UPDATE sassegval set REGISTRO = {oAppFE.Fiscasl} where REGISTRO = {oAppFE.ElectronicInvoiceId} "
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    Public Shared Function getClientesRetenciones(sCodClie As String) As List(Of cClientesReten)
        ConnectionString = $"SELECT CodClie, CodTaxs as CodTaxs, Activo as Activo FROM CLIENTAX WHERE CodClie = '{sCodClie}'"
        Return ConnectorPrimary.Listas(Of cClientesReten)(ConnectionString)
    End Function

    ''' <summary>Actualiza las retenciones para un cliente especifico</summary>
    Public Shared Function putClientesRetenciones(sCodClie As String, lReten As List(Of cClientesReten))
        ' Only active entries become VALUES tuples. For example, two active codes for client C1
        ' give ('C1','T1'),('C1','T2'). The DELETE and the INSERT run in one explicit transaction.
        ' With no active entries the VALUES list is empty and the server rejects the batch.
        Dim sValues As String = ""
        For Each cliRet As cClientesReten In lReten.Where(Function(x) x.Activo)
            sValues &= $"('{sCodClie}','{cliRet.CodTaxs}'),"
        Next
        ConnectionString = $"BEGIN TRANSACTION [T1]
        DELETE FROM CLIENTAX WHERE CodClie = '{sCodClie}';
        INSERT INTO CLIENTAX (CodClie, CodTaxs) VALUES {sValues.TrimEnd(","c)};
        COMMIT TRANSACTION[T1]  "
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    Public Shared Function getClientesTipoReten(iTipoCli As Integer) As List(Of cClientesReten)
        ' TipoCli is an integer and goes into the WHERE unquoted.
        ConnectionString = $"SELECT * FROM CLITIPTAX WHERE TipoCli = {iTipoCli}"
        Return ConnectorPrimary.Listas(Of cClientesReten)(ConnectionString)
    End Function

    ''' <summary>Actualiza las retenciones para un cliente especifico</summary>
    Public Shared Function putClientesTipoReten(iTipoCli As Integer, lReten As List(Of cClientesReten))
        ' Same replace-all pattern as putClientesRetenciones, keyed by client type, with the type
        ' stored unquoted as an integer.
        Dim sValues As String = ""
        For Each cliRet As cClientesReten In lReten.Where(Function(x) x.Activo)
            sValues &= $"({iTipoCli},'{cliRet.CodTaxs}'),"
        Next
        ConnectionString = $"BEGIN TRANSACTION [T1]
        DELETE FROM CLITIPTAX WHERE TipoCli = {iTipoCli};
        INSERT INTO CLITIPTAX (TipoCli, CodTaxs) VALUES {sValues.TrimEnd(","c)};
        COMMIT TRANSACTION[T1]  "
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    Public Shared Function putSafactMontoActualizar(sCodSucu As String, sTipoFac As String, sNumeroD As String, bMontoVerd As Boolean)
        ' Only rows whose NUME00 is exactly 0 are updated, to 1 when bMontoVerd is True and
        ' otherwise back to 0; rows with a NULL NUME00 are not touched. The delete removes the
        ' matching 'DIAVVTA' amerga rows, keyed as "<branch>_<type>_<number>", whose nume00 is 0;
        ' LIKE with no wildcard acts as equality here.
        ConnectionString = $"update safact set NUME00=coalesce(NUME00, 0)+{If(bMontoVerd, 1, 0)} where NUME00 = 0 and Codsucu = '{sCodSucu}' and TipoFac = '{sTipoFac}' and NumeroD = '{sNumeroD}';
                delete from amerga where formato like 'DIAVVTA' and numeroD1 = '{sCodSucu}_{sTipoFac}_{sNumeroD}' and nume00 = 0  "
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    ''' <summary>Actualizar el OrigenComprobante con la información de la transacción</summary>
    Public Shared Sub putNroTransaccion(oTF As cCydeTra)
        ' Writes the printer or provider response back onto the invoice and, when configured,
        ' prints copies.
        Dim oTran As cTransERP = oTF.oTransERP
        Dim oC As cConfig = oTF.oConfig
        Dim [oR] As cRespProv = oTF.oRespProv
        ' The response number is captured before anything below changes the response, and it is
        ' used for the copies.
        Dim sRespSend As String = [oR].Numero
        ' A response on hold has its Impresora replaced by DB.ELIMINADOR before that value is
        ' stored in Notas6.
        If [oR].EnEspera Then [oR].Impresora = DB.ELIMINADOR
        Dim sLib As String = ""
        ' For manufacturers in the getVENImpDigital list, ObjetoU also gets HaciendaRespuesta.
        If FiscalCatalog.getVENImpDigital().Contains(oC.CodFabricante) Then sLib = $", ObjetoU = '{[oR].HaciendaRespuesta}'"

        ' When the spool folders exist, nothing is written and no copies are printed.
        If Not FiscalGlobals.SpoolFoldersExist Then
            ' Notas5 to Notas9 get NumeroZ, Impresora, Numero and the two Hacienda responses, and
            ' OrdenC is reset to eight spaces. The branch in the WHERE comes from the
            ' configuration, not from the transaction.
            ConnectionString = $"update SAFACT set Notas5='{[oR].NumeroZ}', Notas6='{[oR].Impresora}', Notas7='{[oR].Numero}', Notas8='{[oR].HaciendaRespuesta}', Notas9='{[oR].HaciendaRespuesta2}',
            ProveedorRespuesta = '{[oR].ProveedorRespuesta}', OrdenC = '        '{sLib}, EsMonedaTran = {[oR].EsMonedaTran}
            WHERE CodSucu = '{oC.CodSucu}' and NumeroD = '{oTran.NumeroD}' and TipoFac = '{oTran.TipoFac}' "
            Dim oRes = ConnectorPrimary.Transaccion(ConnectionString)
            ' On a failed update an audit error is recorded with branch, type, number, fiscal
            ' number, printer and Z number; a success only writes a log line.
            If oRes.EsError Then
                TextLogger.TXTLogJson($"putNroTransaccion, SAFACT NoError: {oC.CodSucu}, {oTran.TipoFac}, {oTran.NumeroD}, {[oR].Numero}")
                NDBAuditError.putAuditError(cAuditError.Create(oC.CodSucu, oTran.TipoFac, oTran.NumeroD, [oR].Numero, [oR].Impresora, [oR].NumeroZ))
            Else
                TextLogger.TXTLogJson($"putNroTransaccion. SAFACT, Error: {oC.CodSucu}, {oTran.TipoFac}, {oTran.NumeroD}, {[oR].Numero}")
            End If
            If oC.NroCopias > 0 Then
                Dim oT As New cTransaccion With {.Numero = sRespSend, .Tipo = oTran.TipoFac}
                PrinterDispatcher.PrintCopies(oC, oT)
            End If
        End If
    End Sub

    ''' <summary>Devuelve el valor de todas las retenciones en el TA</summary>
    Public Shared Function getRetenciones(oTrERP As cTransERP) As List(Of cRetencion)
        ' Reads the withholdings of one document, keyed by branch in REFERE, client in nombre and
        ' number in NUMERO. Only rows whose Porcentaje equals one of the fourteen listed rates
        ' survive; for example, 2 is kept and 75 is dropped.
        ConnectionString = $"select *, RET_BASE as BaseImpo, RET_POR1 as Porcentaje, RET_MONT as Monto from saretiva where REFERE ='{oTrERP.CodSucu}' and nombre = '{oTrERP.CodClie}' and NUMERO = '{oTrERP.NumeroD}' "
        Dim lR = ConnectorPrimary.Listas(Of cRetencion)(ConnectionString)
        Dim lret As Decimal() = {20D, 11D, 10D, 7D, 6D, 4D, 3.5D, 3D, 2.5D, 2D, 1.5D, 1D, 0.5D, 0.1D}
        Dim lR1 = (From Ret As cRetencion In lR Where lret.Contains(Ret.Porcentaje)).ToList
        Return lR1
    End Function

    ''' <summary> SASUCURSAL: Tabla que el diccionario de Sucursales </summary>
    Public Shared Function getSASUCURSAL() As List(Of cSASUCURSAL)
        ' Adds an empty CodCaja column so cSASUCURSAL receives that property.
        ConnectionString = "Select *, '' as CodCaja from sasucursal"
        Return ConnectorPrimary.Listas(Of cSASUCURSAL)(ConnectionString)
    End Function

    ''' <summary>
    ''' Builds the list of pending documents to print. Each optional filter is first held in a
    ''' string variable and then spliced into one WHERE clause.
    ''' </summary>
    Public Shared Function getSAFACT(oConfig As cConfig, oTrERP As cTransaccion) As List(Of cTransERP)
        Dim pfPv As String = ""
        ' With electronic invoicing configured, user types that start with "2" followed by the
        ' branch are also accepted. For example, branch "00001" adds LIKE '200001%'.
        If Not IsNothing(oConfig.oFactElec) Then pfPv = $" OR CodTUsua LIKE '2{oConfig.CodSucu}%'"
        Dim sPagos As String = ""
        Dim sSIFW As String = "0=0"
        Dim sEsta As String = ""
        Dim sSIF As String = "0"
        Dim sPagosT As String = ""
        ' The station-model filter applies only when StationCodesSql has text and the manufacturer
        ' is not in the getVENImpDigital list; a Nothing value makes the ?. test False.
        If FiscalGlobals.StationCodesSql?.Length <> 0 AndAlso Not FiscalCatalog.getVENImpDigital().Contains(oConfig.CodFabricante) Then
            sEsta = $" AND codmodel = '{FiscalGlobals.StationCodesSql}'"
        End If
        ' After a printer error the document filter stays "0=0". Otherwise an empty Numero leaves
        ' the filter always true ("0=0", or "1=1" when CodPais is "058"), while a given number
        ' limits the result to that document. For example, Tipo "FA" and Numero "123" match
        ' CodTUsua + '-' + NumeroD = 'FA-123'.
        If oTrERP.ErrorIF Then
            sSIF = "0"
            sPagos = ""
            sPagosT = ""
        Else
            If oTrERP.Numero.Length = 0 Then
                sSIFW = "0=0"
                If oConfig.CodPais = "058" Then
                    sSIFW = "1=1"
                End If
            Else
                'soloFactura
                sSIFW = $"CodTUsua + '-' + NumeroD = '{oTrERP.Tipo}-{oTrERP.Numero}'"
            End If
        End If

        Dim sDocsHoy = ""
        If oConfig.DocHoy Then
            sDocsHoy = "AND fechaE = CAST(GETDATE() as DATE)"
        End If

        Dim sFEIniciada = ""
        ' With Correl set, Notas10 and ObjetoR from its second character on must convert to
        ' positive integers. Rows whose text does not convert make the server raise a conversion
        ' error.
        If oConfig.Correl Then
            sFEIniciada = "AND CAST(Notas10 as int) > 0
            AND CAST(SUBSTRING(ObjetoR, 2, 20) as int) > 0"
        End If
        ' Pending rows are those with OrdenZ equal to five spaces and ORDENL not '0'. That
        ' excludes rows marked by upFactErrorIF and brings back rows flagged by putErrorFact.
        ' REFERE must equal CodPais. The STOCALDE join on 'F' adds the same calendar columns to
        ' every row.
        ConnectionString = $"SELECT * FROM SAFACT
                Left join STOCALDE on STOCALDE.CodCalDe ='F'
                WHERE CodSucu = '{oConfig.CodSucu}' AND (CodTUsua LIKE '{oConfig.PrefijoPVenta}%' {pfPv}) AND REFERE = '{oConfig.CodPais}' AND ORDENL <> '{sSIF}'
                AND (CodSucu = '{oConfig.CodSucu}' {sEsta}) {sPagos} AND OrdenZ = '     '
                AND {sSIFW} {sDocsHoy} {sFEIniciada}
                ORDER BY SAFACT.CodTUsua {sPagosT}, SAFACT.NumeroD "
        ' The full SQL is written to the audit file only for the unfiltered scan, not for
        ' single-document reads.
        If FiscalGlobals.AuditEnabled And oTrERP.Numero.Length = 0 Then
            TextLogger.WriteTextFile($"{FiscalGlobals.ErrorLogPath}{DB.LEER_TRANSACCIONES}", ConnectionString)
        End If
        Dim liTRans = ConnectorPrimary.Listas(Of cTransERP)(ConnectionString)
        ' The list is re-sorted in memory by NroUnico, which replaces the ORDER BY of the query.
        Return (From o As cTransERP In liTRans Order By o.NroUnico).ToList

    End Function

    Public Shared Sub putControl(oConfig As cConfig)
        ' The batch starts with the APPSALTO select and then appends one delete per element of
        ' CodEsta, removing today's SAITMES1 rows whose tipotr is "<Estacion>-<element>".
        ConnectionString = $"Select APP + '-' + LETRA as Lote from APPSALTO where APP = '{oConfig.Estacion}'; "
        For Each Lote As String In oConfig.CodEsta
            ConnectionString &= $"delete from SAITMES1 WHERE  fecha = CONVERT (date, CURRENT_TIMESTAMP) AND tipotr = '{oConfig.Estacion}-{Lote}';"
        Next
        Dim bOK As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)
    End Sub

    ''' <summary>
    ''' Joins the interface codes as quoted, comma-separated text; for example, codes A and B give
    ''' 'A','B'. An empty list gives ('') with parentheses. An exception inside the loop is
    ''' swallowed and the text built so far is returned.
    ''' </summary>
    Public Shared Function getListIPS(list As List(Of cIntTarImpFiscal)) As String
        Dim sRet As String = "('')"
        Try
            If list.Count > 0 Then
                sRet = "'" + list(0).CodIP + "'"
                For i As Integer = 1 To list.Count - 1
                    sRet = sRet + ",'" + list(i).CodIP.ToString + "'"
                Next
            End If
        Catch ex As Exception
        End Try
        Return sRet
    End Function

    Public Shared Function getSACONF(Optional sCodSucu As String = "00000") As CydeTra.cCompanyData
        ' Without an SACONF table a blank company is returned with idVersion 70000 and zero
        ' factors, so callers never query a missing table.
        If ConnectorPrimary.ExisteTabla("SACONF") Then
            ConnectionString = $"select * from SACONF Where CODSUCU = '{sCodSucu}' "
            Return ConnectorPrimary.Objeto(Of cCompanyData)(ConnectionString)
        Else
            Return New cCompanyData With {.Descrip = "", .Direc = "", .Email = "", .idFiscal = "", .idVersion = 70000, .Telef = "", .Factor = 0, .FactorM = 0}
        End If

    End Function

    Public Shared Function getUltimoONumero(sTipo As String, oC As cConfig) As Int64
        ' The next number is the branch's highest NumeroD for the type plus one. CInt requires
        ' that maximum to be numeric text within Integer range; for example, '000123' gives 124.
        ConnectionString = $"select max(NumeroD) as NumeroD from safact where CodSucu = '{oC.CodSucu}' and TipoFac = '{sTipo}' "
        Dim oTe As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        If oTe.Rows.Count > 0 Then
            Return CInt(oTe.AsEnumerable()(0)(0)) + 1
        End If
        Return -999
    End Function

    Public Shared Function getUltimoONumero(oC As cConfig) As Int64
        ConnectionString = $"select max(NumeroD) as NumeroD from safact where CodSucu = '{oC.CodSucu}' "
        Dim oTe As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        If oTe.Rows.Count > 0 Then
            Return CInt(oTe.AsEnumerable()(0)(0)) + 1
        End If
        Return -999
    End Function

    Public Shared Function getUltimoONumero(oC As cConfig, sCodUsua As String) As Int64
        Dim sLibre As String = ""
        ' The user filter is added only for a non-empty sCodUsua; an empty one compares across all
        ' users of the branch.
        If sCodUsua.Length > 0 Then sLibre = $"and CodUsua = '{sCodUsua}'"
        ConnectionString = $"select max(NumeroD) as NumeroD from safact where CodSucu = '{oC.CodSucu}' {sLibre}"
        Dim oTe As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        If oTe.Rows.Count > 0 Then
            Return CInt(oTe.AsEnumerable()(0)(0)) + 1
        End If
        Return -999
    End Function

    Public Shared Function getUltimoONumeroRD(oC As cConfig) As List(Of cTransERP)
        ' Fixed branch '00001', user 'RD' and type 'TA', newest ten by NumeroD. The cConfig
        ' parameter does not take part.
        ConnectionString = "SELECT TOP 10 * FROM SAFACT WHERE CodSucu = '00001' and CodUsua = 'RD' and TipoFac = 'TA' ORDER BY  NumeroD DESC "
        Return ConnectorPrimary.Listas(Of cTransERP)(ConnectionString)
    End Function

    Public Shared Function getUltimaTrans(sTipo As String, oC As cConfig) As cTransERP
        Dim sLibre As String = ""
        ' An empty sTipo drops the type filter, so the newest document of any type is returned,
        ' ordered by date and then number.
        If sTipo.Length > 0 Then sLibre = $"and TipoFac = '{sTipo}'"
        ConnectionString = $"select top(1) * from safact where CodSucu = '{oC.CodSucu}' {sLibre} order by fechae desc, numerod desc "
        Dim oTe As cTransERP = ConnectorPrimary.Objeto(Of cTransERP)(ConnectionString)
        Return oTe
    End Function

    Public Shared Function getTransNumeroF(sNumeroF As String) As cTransERP
        'DEVUELVE LA REFERENCIA A UN N° DE TRANSACCION SEGUN SU N° DE CONTROL FISCAL
        ConnectionString = $"Select * from SAFACT WHERE Notas10 = '{sNumeroF}' "
        Dim oTe As cTransERP = ConnectorPrimary.Objeto(Of cTransERP)(ConnectionString)
        Return oTe
    End Function

    Public Shared Function getTransDB(oTran As cTransaccion) As cTransERP
        ConnectionString = $"select * from SAFACT where CodSucu = '{oTran.CodSucu}' and TipoFac = '{oTran.Tipo}' and NumeroD = '{oTran.Numero}' "
        Dim oTe As cTransERP = ConnectorPrimary.Objeto(Of cTransERP)(ConnectionString)
        Return oTe
    End Function

    Public Shared Function getTransDB(sGUID As String) As cTransERP
        ' Referen holds NumeroD after putTransaccionSinItems, so this matches on that value.
        ConnectionString = $"select * from SAFACT where Referen = '{sGUID}'"
        Dim oTe As cTransERP = ConnectorPrimary.Objeto(Of cTransERP)(ConnectionString)
        Return oTe
    End Function

    Public Shared Function getTransDB(sCampo As String, sValor As String) As cTransERP
        ' sCampo is spliced as a column name and only sValor is quoted, so the caller must pass a
        ' real SAFACT column.
        ConnectionString = $"select * from SAFACT where {sCampo} = '{sValor}'"
        Dim oTe As cTransERP = ConnectorPrimary.Objeto(Of cTransERP)(ConnectionString)
        Return oTe
    End Function

    Public Shared Function getUltTranDB(oConfig As cConfig, sTipo As String) As cTransERP
        Dim sCodFiscal As String = "", sLibre As String
        ' A station prefix "<codes>." is required on codsucu unless the manufacturer is digital.
        ' CodPais "506" drops the type filter. For example, codes "7" and branch "00001" require
        ' codsucu LIKE '00001%' and LIKE '7.%'.
        If FiscalGlobals.StationCodesSql?.Length > 0 AndAlso Not FiscalCatalog.getVENImpDigital().Contains(oConfig.CodFabricante) Then
            sCodFiscal = $"{FiscalGlobals.StationCodesSql}."
        End If

        sLibre = $"and TipoFac = '{sTipo}'"
        If oConfig.CodPais = "506" Then sLibre = ""
        ConnectionString = $"select TOP(1) * from SAFACT WHERE OrdenZ = '     '  AND (codsucu like '{oConfig.CodSucu}%' {sLibre}) AND codsucu like '{sCodFiscal}%' order by FechaE desc, NumeroD desc "
        Dim oTe As cTransERP = ConnectorPrimary.Objeto(Of cTransERP)(ConnectionString)
        Return oTe
    End Function

    Public Shared Function getUltTransNumeroDLong(sTipo As String) As Int64
        ConnectionString = $"select max(NUMEROD) from safact where tipofac = '{sTipo}' "
        Dim oTe As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        ' The maximum is returned as it comes from the table, converted to Int64.
        If oTe.Rows.Count > 0 Then Return oTe.AsEnumerable()(0)(0)
        Return 99999999999999
    End Function

    Public Shared Function getSafactNumeroTrans(oC As cConfig) As Int64
        ConnectionString = "SELECT max(NumeroD) from SAFACT"
        Dim oTe As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        If oTe.Rows.Count > 0 Then Return CInt(oTe.AsEnumerable()(0)(0))
        Return 0
    End Function

    Public Shared Function getRpt(inRpt) As String
        ConnectionString = $"select * from SAASENTDIA where GuidD = '{inRpt}' "
        Return ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)
    End Function

    Public Shared Function getDocPendientes(oC As cConfig)
        Dim sLibre As String = ""
        ' Length And a Boolean is a bitwise And on integers, with True as -1, so the test is
        ' non-zero only when the text is non-empty and not "0"; a Nothing value makes it False.
        ' For example, "7" adds the prefix "7.".
        If FiscalGlobals.StationCodesSql?.Length And FiscalGlobals.StationCodesSql <> "0" Then
            sLibre = $"{FiscalGlobals.StationCodesSql}."
        End If
        ConnectionString = $"SELECT count(*) FROM SAFACT
                WHERE CodSucu = '{oC.CodSucu}' and Ordenz = '     ' and codsucu like '{sLibre}%' "
        ' DocHoy limits the count to today's date, the same way getSAFACT does.
        If oC.DocHoy Then ConnectionString &= " AND fechaE = CAST(GETDATE() as DATE) "

        ' Any failure returns 0 pending documents, logged under the label getUltimoONumero.
        Try
            Return ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)
        Catch ex As Exception
            TextLogger.TXTLogJson($"getUltimoONumero {ex.Message} {ex.StackTrace}")
            Return 0
        End Try

    End Function

    Public Shared Function getEsta(sCodEstaSQL As String) As List(Of cEstacion)
        Dim sEsta As String = sCodEstaSQL
        ' The caller supplies the whole WHERE condition, which is pasted in as it is.
        ConnectionString = $"SELECT * FROM APPSALTO WHERE {sEsta}"
        Dim liE = ConnectorPrimary.Listas(Of cEstacion)(ConnectionString)
        Return liE
    End Function

    Public Shared Function getNroTran(oC As cConfig) As Integer
        Dim sCodEsta As String = oC.CodEstaSQL
        ' The station filter is dropped for manufacturers in the getVENImpDigital list, as in
        ' upFact and upFactErrorIF.
        Dim sFiscal As String = $" AND codmodel = '{sCodEsta}' "
        If FiscalCatalog.getVENImpDigital().Contains(oC.CodFabricante) Then
            sFiscal = ""
        End If

        ConnectionString = $"select coalesce(max(NumeroD), 0)+1 as NumeroD from SAFACT where CodSucu = '{oC.CodSucu}' and OrdenZ <> '     ' {sFiscal}"
        ' The max+1 query runs through Ejecutar and its result is discarded. The value returned
        ' comes from the next query: the NumeroD of the first printed row, with no ORDER BY.
        Dim bOK As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)
        ConnectionString = $"select NumeroD from SAFACT where CodSucu = '{oC.CodSucu}' and Ordenz <> '     ' {sFiscal}"
        Return ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0)
    End Function

    Public Shared Sub upFact(oC As cConfig)
        Dim sCodEsta As String = oC.CodEstaSQL
        Dim sFiscal As String = $" AND codmodel = '{sCodEsta}' "
        If FiscalCatalog.getVENImpDigital().Contains(oC.CodFabricante) Then
            sFiscal = ""
        End If

        ' Moves every pending row of the branch and station to 'PRINT', which takes it out of the
        ' pending filter of getSAFACT and makes it visible to putCmdControl.
        ConnectionString = $"update SAFACT Set OrdenZ='PRINT' where CodSucu = '{oC.CodSucu}' and OrdenZ = '     ' {sFiscal}"
        ConnectorPrimary.Ejecutar(ConnectionString)
    End Sub

    Public Shared Sub upFactErrorIF(oC As cConfig)
        Dim sCodEsta As String = oC.CodEstaSQL
        Dim sFiscal As String = $" AND codmodel = '{sCodEsta}' "
        If FiscalCatalog.getVENImpDigital().Contains(oC.CodFabricante) Then
            sFiscal = ""
        End If
        ' Besides 'PRINT', setting ORDENL to '0' keeps these rows out of getSAFACT even if OrdenZ
        ' is later reset.
        ConnectionString = $"update SAFACT Set ORDENL='0', OrdenZ='PRINT' where CodSucu = '{oC.CodSucu}' and OrdenZ = '     ' {sFiscal}"
        ConnectorPrimary.Ejecutar(ConnectionString)
    End Sub

    Public Shared Function getTaxes() As List(Of TalteRex.cItemGenerico)
        ConnectionString = $"select CodTaxs as Cod, Descrip as ItemName from SATAXES "
        Return ConnectorPrimary.Listas(Of TalteRex.cItemGenerico)(ConnectionString)
    End Function

    Public Shared Function getSATARJ() As List(Of cIntrPago)
        Dim pagosIPS = PrinterDispatcher.LoadPaymentInterface().liPag
        ' Only terminals with no client assigned are read; a NULL number becomes ''.
        ConnectionString = "Select CODCLIE, CRETAR_CODI as Codigo, coalesce(CRETAR_NUME, '') as Nro, CRETAR_DESC as Descrip, '' as FechaV, cast(CRETAR_ACTI as bit) as Activo From SATARJ where CODCLIE IS NULL"
        Dim liNPays = ConnectorPrimary.Listas(Of cIntrPago)(ConnectionString)

        Try
            Dim liPagosPgCod_Ips = liNPays.GroupJoin(
                                   pagosIPS, Function(ipdb) ipdb.Codigo.ToUpper(),
                                   Function(cip As CydeTra.cIntTarImpFiscal) cip.CodIP.ToUpper(),
                                   Function(ipdb, ips) New With {ipdb, .children = ips})
            ' Act is True only when the code matches an interface entry, compared in upper case,
            ' and IGTF comes from that entry. Unmatched terminals stay in the list with Act False.
            Dim lipTotal = liPagosPgCod_Ips.SelectMany(
                Function(x) x.children.DefaultIfEmpty(),
                Function(ipdb, sip) New cIntrPago() With {
                    .Codigo = ipdb.ipdb.Codigo,
                                .Instrumento = ipdb.ipdb.Instrumento,
                                .Act = Not sip Is Nothing,
                                .IGTF = Not sip Is Nothing AndAlso sip.IGTF}).ToList
            Return lipTotal
        Catch ex As Exception
            TextLogger.TXTLogJson("" & ex.Message)
            Return New List(Of cIntrPago)
        End Try

    End Function

    Public Shared Function getControlIF() As List(Of cControlIF)
        ConnectionString = $"select * from IFFACT"
        Return ConnectorPrimary.Listas(Of cControlIF)(ConnectionString)
    End Function

    Public Shared Function getCountControlIF() As Integer
        ConnectionString = $"select * from IFFACT"
        Return ConnectorPrimary.Tabla(ConnectionString).Rows.Count
    End Function

    Public Shared Sub putCmdControl(Esta As String, tipo As String)
        ' The stations read their own code as APP and act on Comando ("FP" X report, "AUDITAR" audit and Z report).
        ConnectionString = $"insert into iffact (APP, Comando, NumeroD, CodSucu, codTUsua, numero, orden, orden2, FechaE) 
                select '{Esta}', '{If(tipo = "546654", "AUDITAR", "FP")}', Notas10, codsucu, codTUsua, NumeroD, 0, 0, CURRENT_TIMESTAMP 
                from safact where codsucu = '{Esta}' and codTUsua = '{tipo}' and ordenz = 'PRINT' and nume00 = -1"
        ConnectorPrimary.Ejecutar(ConnectionString)
    End Sub

    Public Shared Sub spPostAuditIF(dFecha As Date)

        ' Passes the date to the stored procedure as quoted text formatted by
        ' DB.FormatoFechaHoraSQL.
        ConnectionString = $"exec [dbo].[spPostAuditIF] @dfecha='{dFecha.ToString(DB.FormatoFechaHoraSQL)}' "
        Dim bOK As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)

    End Sub

    Public Shared Sub putAuditErrorDB()
        Dim oAuditErrorDB As New DataTable
        ' Loads audit errors saved as JSON next to the executable and pushes them to the database.
        ' The file is deleted whenever it is stale, unreadable, processed or fails, so a failed
        ' batch is not retried.
        Dim sFILE As String = $"{Application.StartupPath}\DBsAudit.txt"
        If My.Computer.FileSystem.FileExists(sFILE) Then
            Dim oFi As New IO.FileInfo(sFILE)
            ' DateDiff by day counts calendar-day boundaries: a file written three boundaries ago
            ' is still read, and one written four ago is deleted unread.
            If DateDiff(DateInterval.Day, oFi.LastWriteTime, Now) <= 3 Then
                oAuditErrorDB = JsonConvert.DeserializeObject(Of DataTable)(My.Computer.FileSystem.ReadAllText(sFILE))
                If oAuditErrorDB Is Nothing Then
                    TextLogger.TXTLogJson("Error al leer Auditerror")
                    My.Computer.FileSystem.DeleteFile(sFILE)
                    oAuditErrorDB = New DataTable
                End If
            Else
                TextLogger.TXTLogJson($"Error al leer Auditerror da fech {oFi.LastWriteTime}")
                My.Computer.FileSystem.DeleteFile(sFILE)
                oAuditErrorDB = New DataTable
            End If
            Try
                If oAuditErrorDB.Rows.Count > 0 Then
                    ' The rows are bulk-copied into SAAuditErr. Only a positive count leads to the
                    ' truncate, the 60-day delete and, when that delete succeeds, dropping the
                    ' table through EliminarTabla and removing the file.
                    Dim iBulkInsert As Int64 = ConnectorPrimary.BuilkTb("SAAuditErr", oAuditErrorDB, True)
                    If iBulkInsert > 0 Then
                        ConnectionString = "truncate table SAAuditErr"
                        ConnectorPrimary.Ejecutar(ConnectionString)
                        ConnectionString = "delete SAAuditErr where CAST(FechaMSG as date) < DATEADD(DAY, -60, GETDATE()) "
                        Dim bOk As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)
                        If bOk Then
                            TextLogger.TXTLogJson($"Se proceso {iBulkInsert} en el buil en lote")
                            Dim bCreada As Boolean = ConnectorPrimary.EliminarTabla("SAAuditErr")
                            My.Computer.FileSystem.DeleteFile(sFILE)
                        End If
                    End If
                End If
            Catch ex As Exception
                TextLogger.TXTLogJson($"putAuditErrorDB {ex.Message}")
                My.Computer.FileSystem.DeleteFile(sFILE)
            End Try
        End If
    End Sub

    Public Shared Sub delCmdControl(sEsta As String)
        ' Removes every queued command for the station, including those added by putCmdControl and
        ' read by getControlIFPut.
        ConnectionString = $"delete from iffact where APP = '{sEsta}' "
        Dim bOK As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)
    End Sub

    Public Shared Function getControlIFPut(Esta As String) As List(Of cControlIF)
        ConnectionString = $"SELECT * FROM IFFACT WHERE APP = '{Esta}'"
        Return ConnectorPrimary.Listas(Of cControlIF)(ConnectionString)
    End Function

    Public Shared Sub putErrorFact(oTF As cCydeTra)
        Dim oTran As cTransERP = oTF.oTransERP
        Dim [oR] As cRespProv = oTF.oRespProv
        ' The ?. turns a Nothing response into False for the on-hold flag, while the next line
        ' reads WSRespuesta directly.
        Dim bOffLine As Boolean = [oR]?.EnEspera
        Dim sError As String = [oR].WSRespuesta.deleteQuotes
        If Not FiscalGlobals.SpoolFoldersExist Then
            ' Sets OrdenZ back to five spaces so getSAFACT returns the document again. OrdenL gets
            ' the error text, which is never '0', plus the currency flag and "SIN INTERNET" when
            ' the response is not on hold. For example: "ERROR=timeout Mon=<flag> SIN INTERNET".
            ConnectionString = $"UPDATE SAFACT
                   SET OrdenZ = '     ', OrdenL = 'ERROR={sError} Mon={[oR]?.EsMonedaTran} {If(bOffLine, "", "SIN INTERNET")}'
                    WHERE codsucu = '{oTran.CodSucu}' and numerod ='{oTran.NumeroD}' and TipoFac = '{oTran.TipoFac}' "
            ConnectorPrimary.Ejecutar(ConnectionString)
        Else
            ' With spool folders in use, the input file is moved to the output folder instead of
            ' the database being updated.
            Call MoverArchivo(oTF)
        End If
        TextLogger.TXTLogJson($"putErrorFact, ES tipo: {oTran.TipoFac}, Numero: {oTran.NumeroD}, OrdenZ='     '")
    End Sub

    Public Shared Sub MoverArchivo(oTF As cCydeTra)
        Dim oTran As cTransERP = oTF.oTransERP
        Dim oC As cConfig = oTF.oConfig
        ' The target name is IniApp + TipoFac + NumeroD with every "V" removed + "-" + a timestamp
        ' to the second + ".txt". MoveFile does not overwrite, so two moves of the same document
        ' within one second collide.
        My.Computer.FileSystem.MoveFile(oC.Archivo, $"{FiscalGlobals.SpoolOutputFolder}\{ProgramSettings.ProgramInfo.IniApp}{oTran.TipoFac}{oTran.NumeroD.Replace("V", "")}-{Now.ToString("yyyy-MM-dd-HH-mm-ss")}.txt")
    End Sub

    Public Shared Sub putSAITRE(itemname As String)
        ' Copies the SATAXES rows whose DESCRI equals itemname, plus two added columns. The SELECT
        ' * column count must line up with SAITRE's columns.
        ConnectionString = $"INSERT INTO SAITRE SELECT *,'{itemname}' as DESCRI,0.00 as MONTO FROM SATAXES WHERE DESCRI ='{itemname}'"
        Dim bOK As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)
    End Sub

    Public Shared Function getSATAXES() As SATAXESajuste
        ConnectionString = "SELECT CODTAXS COD,DESCRI ITEMNAME FROM SATAXES ORDER BY DESCRI"
        ' Objeto maps a single object, so only one row of the ordered result is returned.
        Return ConnectorPrimary.Objeto(Of SATAXESajuste)(ConnectionString)
    End Function

    Public Shared Function putTotalApp_SAFACT_Imagen(oVn As CydeTra.cTransERP, msImagen As IO.MemoryStream) As Boolean
        TextLogger.TXTLogJson($"putTotalApp_SAFACT_Imagen: El Valor de Apps Numero{oVn.NroUnico} SE GRABARA EN Apps ")
        ' Image04 is cleared before the new image is written.
        ConnectionString = $"Update Apps set Image04 = null where nrounico = {oVn.NroUnico} "
        ConnectorPrimary.Ejecutar(ConnectionString)
        ' Opens its own SQL Server connection from ConnectionParameters with a user and password,
        ' because the image goes in as an Image parameter rather than as text.
        Using oSQLCon As New SqlClient.SqlConnection((New SqlClient.SqlConnectionStringBuilder With {.DataSource = ConnectionParameters.server, .InitialCatalog = ConnectionParameters.db, .Password = ConnectionParameters.pass, .UserID = ConnectionParameters.user}).ConnectionString)
            Dim oSQLCmd As SqlClient.SqlCommand
            ' A zero NroUnico is resolved from the invoice's branch, type and number, and the
            ' object passed in is updated with it.
            If oVn.NroUnico = 0 Then
                ConnectionString = $"select * from safact where codsucu = '{oVn.CodSucu}' and tipoFac = '{oVn.TipoFac}' and numerod = '{oVn.NumeroD}' "
                Dim oVnDB As CydeTra.cTransERP = ConnectorPrimary.Objeto(Of CydeTra.cTransERP)(ConnectionString)
                oVn.NroUnico = oVnDB.NroUnico
            End If
            ConnectionString = $"Update Apps set Image04 = @Image04 where nrounico = {oVn.NroUnico} "
            oSQLCmd = New SqlClient.SqlCommand(ConnectionString, oSQLCon)
            oSQLCmd.Parameters.Add("@Image04", SqlDbType.Image).Value = msImagen.GetBuffer()
            oSQLCon.Open()
            Try
                oSQLCmd.ExecuteNonQuery()
                TextLogger.TXTLogJson($"putTotalApp_SAFACT_Imagen: El Valor de NroUnico = {oVn.NroUnico} SE GUARDO EXITOSAMENTE ")
                oSQLCon.Close()
                ' After a successful write the connection is closed and the method waits 250 ms
                ' before returning True. A failure returns False, and the Using block disposes the
                ' connection.
                Threading.Thread.Sleep(250)
                Return True
            Catch ex As Exception
                TextLogger.TXTLogJson($"putTotalApp_SAFACT_Imagen: Fallo en el registro de NroUnico {oVn.NroUnico} ex: {ex.Message}")
                Return False
            End Try
        End Using
    End Function

    Public Shared Function getTotalApp_SAFACT_Imagen() As List(Of cTransERP)
        ' Selects at most one Apps row still waiting for its image: OBJETOU 'A', NUM01 NULL
        ' (restored by putResetNoEnviada), type 'CA', no Image04 yet, and a provider response
        ' starting with ":". Once putTotalApp_SAFACT_Imagen fills Image04, the row no longer
        ' matches.
        ConnectionString = "SELECT top(1) Apps.* From SAFACT INNER JOIN SAFACT_EXT ON SAFACT.nroUnico = SAFACT_EXT.nroUnico
                INNER JOIN Apps ON Apps.IMAGE01 = SAFACT.CODSUCU  
                WHERE Apps.OBJETOU = 'A'  AND Apps.NUM01 is NULL AND CoDTUsua = 'CA' AND Apps.IMAGE04 is NULL 
                AND SAFACT_EXT.PROVEEDORRESPUESTA like ':%'"
        Return ConnectorPrimary.Listas(Of cTransERP)(ConnectionString)
    End Function

    Public Shared Function getUltTransaccionProcesada(sTipo As String) As cUtlTransaccionProcesada
        ' Today's rows of the type with numero02 0 or 1, highest numerod first. When nothing
        ' matches, a NroUnico 0 and an empty NumeroD are returned instead of Nothing.
        ConnectionString = $"Select  * from safact Where numero02 in (0, 1) and  fechae = cast(getdate() as date)
                and TipoFac = '{sTipo}' Order by numerod desc "
        Dim oU As cUtlTransaccionProcesada = ConnectorPrimary.Objeto(Of cUtlTransaccionProcesada)(ConnectionString)
        If Not oU.NumeroD Is Nothing Then
            Return oU
        Else
            Return New cUtlTransaccionProcesada With {.NroUnico = 0, .NumeroD = ""}
        End If
    End Function

    Public Shared Function getUltTransaccionProcesadaSINIF(sTipo As String) As cUtlTransaccionProcesada
        ' Same as getUltTransaccionProcesada, but TOP(1) limits the result set on the server side.
        ConnectionString = $"Select Top(1) * from safact
                Where numero02 in (0, 1) and  fechae = cast(getdate() as date) and TipoFac = '{sTipo}' Order by numerod desc "
        Dim oU As cUtlTransaccionProcesada = ConnectorPrimary.Objeto(Of cUtlTransaccionProcesada)(ConnectionString)
        If Not oU.NumeroD Is Nothing Then
            Return oU
        Else
            Return New cUtlTransaccionProcesada With {.NroUnico = 0, .NumeroD = ""}
        End If
    End Function

    Public Shared Function getFacturaElectronicaProveedor(oTrERP As cTransERP) As cRespDocumentId
        ' ObjetoU and Notas9 are the columns that putCorrelativoFacturaElectronica and
        ' putNroTransaccion fill, read back as the document id and the response.
        ConnectionString = $"Select Objetou as DocumentId, Notas9 as HaciendaRespuesta from SAFACT where CodSucu = '{oTrERP.CodSucu}' and NumeroD = '{oTrERP.NumeroD}' and TipoFac = '{oTrERP.TipoFac}'"
        Return ConnectorPrimary.Objeto(Of cRespDocumentId)(ConnectionString)
    End Function

    Public Shared Function putDemografia(sPais As String)
        Dim oD As New cDemografia
        Dim ID3Adic As Integer = 0
        Dim sCodPais As String = ""
        Dim sID3Demo As String = ""
        Try
            ' Each listed code picks a municipality code, a country text and a data file. Any
            ' other value leaves the file name "", so the path is the base folder itself,
            ' File.Exists returns False and a message box appears.
            Select Case sPais
                Case "058"
                    ID3Adic = 57
                    sCodPais = "VEN"
                    sID3Demo = "CONEVA"
                Case "506"
                    ID3Adic = 506
                    sCodPais = ""
                    sID3Demo = "ID3DEMO.txt"
                Case "507"
                    ID3Adic = 507
                    sCodPais = ""
                    sID3Demo = "DEMOGRAFIA_PAN.txt"
            End Select
            Dim sPathDemo As String = $"{FiscalGlobals.BaseDirectory}\{sID3Demo}"
            If IO.File.Exists(sPathDemo) Then
                ' The JSON file fills the demographics object. A missing file or a read error
                ' leaves the fresh instance from the start of the method, and the check below then
                ' skips all writes.
                oD = JsonConvert.DeserializeObject(Of cDemografia)(My.Computer.FileSystem.ReadAllText(sPathDemo))
            Else
                MsgBox($"Se debe disponer de la demografía con nombre: {sPathDemo}", MsgBoxStyle.OkOnly, ProgramSettings.ProgramInfo.sNombre)
            End If
        Catch ex As Exception
            TextLogger.TXTLogJson($"Al cargar demografia {ex.Message}, {ex.StackTrace}")
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, ProgramSettings.ProgramInfo.sNombre & " al cargar demografía")
        End Try
        If Not oD.Pais Is Nothing Then
            Dim Codigo As String
            ConnectionString = "SELECT * FROM CORREL"
            Dim Corre As DataTable = ConnectorPrimary.Tabla(ConnectionString)
            ' The first column of every CORREL row is collected for the transaction-wrapper tests
            ' below.
            Dim liCorrel = (From Co As DataRow In Corre.Rows Select Correl = Co(0).ToString).ToList
            Dim sInsertUPaPais As String = "", sInsertUPdept As String = ""
            ' The N/D placeholder municipality is updated when CORREL has rows and inserted when
            ' CORREL is empty. For example, "058" targets CODMUNIC '57' with codpais 'VEN'.
            ConnectionString = $"UPDATE CLIENMUNIC SET DESCRIP='N/D', DESCRIP1='N/D', zipcode = '00000' WHERE CODMUNIC = '{ID3Adic}' and codpais = '{sCodPais}'"
            If liCorrel.Count = 0 Then ConnectionString = $"INSERT INTO CLIENMUNIC (CODMUNIC, DESCRIP, DESCRIP1, ZIPCODE, CODPAIS) VALUES ('{ID3Adic}', 'N/D', 'N/D', '00000', '{sCodPais}')"
            Dim bOk As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)

            Codigo = "UPDPAIS"
            ' Select projects each entry to a Boolean, so Count is the number of CORREL rows. The
            ' BEGIN and COMMIT pair is added whenever CORREL has any row, and the same holds for
            ' the three later blocks.
            If liCorrel.Select(Function(x) x = Codigo).ToList.Count > 0 Then
                sInsertUPaPais = $"BEGIN TRANSACTION [{Codigo}];"
                sInsertUPdept = $"COMMIT TRANSACTION [{Codigo}];"
            End If

            ' Stores the country in CORREL and the state, city, municipality and country titles in
            ' AMATABLA, in one batch.
            ConnectionString = $"{sInsertUPaPais}
            UPDATE CORREL SET VALUE_STR = '{oD.PaisDescrip}', VALUE_INT = {oD.Pais} WHERE PARAMETER = 'PAIS'; 
            UPDATE AMATABLA SET REFERE = '{oD.sEstado}' WHERE CODTABL ='IN-ESTADO'; 
            UPDATE AMATABLA SET REFERE = '{oD.sCiudad}' WHERE CODTABL ='IN-CIUDAD'; 
            UPDATE AMATABLA SET REFERE = '{oD.sMunicipio}' WHERE CODTABL = 'IN-MUNIC';
            UPDATE AMATABLA SET REFERE = '{sPais}', DESCRI = '{ID3Adic}' WHERE CODTABL ='IN-PAIS'; 
            {sInsertUPdept}"
            Dim bUPCorrel As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)

            Codigo = "UPDESTADO"
            If liCorrel.Select(Function(x) x = Codigo).ToList.Count > 0 Then
                sInsertUPaPais = $"BEGIN TRANSACTION [{Codigo}];"
                sInsertUPdept = $"COMMIT TRANSACTION [{Codigo}];"
            End If
            Dim sEst As String = sInsertUPaPais
            ' Each state becomes a CLIENMUNIC row with its description cut to 40 characters and
            ' its country written as "00" followed by the entity's Pais. For example, Pais 7
            ' becomes '007'. With no states, the batch holds only the wrapper and still runs.
            For Each oE As cEntidad In oD.lEstados
                sEst &= $"insert into CLIENMUNIC (DESCRIP, CODMUNIC, CODPAIS, DESCRIP1, CODSTAD, ZIPCODE, CODCIUD, ESMUNICIPIO, NROREG)
                Values ('{Left(oE.Descrip, 40)}', '{oE.Cod}', '00{oE.Pais}', '', '0', '00000', '1', '', 0); "
            Next
            sEst &= sInsertUPdept
            Dim bOKEst As Boolean = ConnectorPrimary.Ejecutar(sEst)

            Codigo = "UPDCIUDAD"
            If liCorrel.Select(Function(x) x = Codigo).ToList.Count > 0 Then
                sInsertUPaPais = $"BEGIN TRANSACTION [{Codigo}];"
                sInsertUPdept = $"COMMIT TRANSACTION [{Codigo}];"
            End If
            Dim sMUN As String = sInsertUPaPais
            ' Cities go to CLIENCIUD keyed by their state, and the country comes from the file's
            ' Pais, not from each entity.
            For Each oM As cEntidad In oD.lCiudad
                sMUN &= $"insert into CLIENCIUD (DESCRIP, CODCIUD, CODCNCM, CODPAIS, DESCRIP1, ZIPCODE, CODSTAD, ESCIUDAD, NROREG)
                Values ('{Left(oM.Descrip, 40)}', '{oM.Cod}', '{oM.Estado}', '00{oD.Pais}', '', '00001', '0', '', 0); "
            Next
            sMUN &= sInsertUPdept
            Dim bOKMun As Boolean = ConnectorPrimary.Ejecutar(sMUN)

            Codigo = "UPDMUNIC"
            If liCorrel.Select(Function(x) x = Codigo).ToList.Count > 0 Then
                sInsertUPaPais = $"BEGIN TRANSACTION [{Codigo}];"
                sInsertUPdept = $"COMMIT TRANSACTION [{Codigo}];"
            End If
            Dim MUN As String = sInsertUPaPais
            For Each oM As cEntidad In oD.lMunicipio
                MUN &= $"insert into CLIENMUNC (DESCRIP, CODMUNIC, CODCIUD, CODSTAD, CODPAIS, DESCRIP1, ZIPCODE, ESMUNICIPIO, NROREG)
                 Values ('{Left(oM.Descrip, 40)}', '{oM.Cod}', '{oM.Ciudad}', '{oM.Estado}', '00{oD.Pais}', '', '00000', '', 0); "
            Next
            MUN &= sInsertUPdept
            ' Unlike the state and city batches, the municipality batch runs only when the list is
            ' non-empty.
            If oD.lMunicipio.Count > 0 Then
                Dim bOK507 As Boolean = ConnectorPrimary.Ejecutar(MUN)
            End If
        End If
        ' Returns 0 on every path, whether or not data was loaded.
        Return 0
    End Function

    Public Shared Function putSACORRELSIS(oC As cConfig, correlFact As cCorrelativos, correlNCre As cCorrelativos) As Integer
        ' For each range, invoice first and then credit note, a placeholder row whose
        ' Correl_Prefij equals the branch code is updated when present; otherwise a new row is
        ' inserted unless an identical one already exists. The first update replaces the
        ' placeholder's prefix, so the credit-note step finds no placeholder unless its ValueStr
        ' equals the branch code, and it inserts instead.
        ConnectionString = $"IF EXISTS(SELECT Correl_Prefij FROM CORRELSIS WHERE CODSUCU = '{oC.CodSucu}' and Correl_Prefij = '{oC.CodSucu}') update CORRELSIS set Correl_Prefij = '{correlFact.ValueStr}', CorrelInt = '{correlFact.ValueInt}', Correl_Inici = {correlFact.Desde}, Correl_Final = {correlFact.Hasta} where codsucu = '{oC.CodSucu}' and Correl_Prefij = '{oC.CodSucu}';
        ELSE IF NOT EXISTS(SELECT Correl_Prefij FROM CORRELSIS WHERE Correl_Prefij = '{correlFact.ValueStr}' and CorrelInt = '{correlFact.ValueInt}' and Correl_Inici = {correlFact.Desde} and Correl_Final = {correlFact.Hasta}) 
        INSERT INTO CORRELSIS (Correl_Prefij, CorrelInt, Correl_Inici, Correl_Final, CODSUCU) VALUES ('{correlFact.ValueStr}', '{correlFact.ValueInt}', {correlFact.Desde}, {correlFact.Hasta}, '{oC.CodSucu}');
        IF EXISTS(SELECT Correl_Prefij FROM CORRELSIS WHERE CODSUCU = '{oC.CodSucu}' and Correl_Prefij = '{oC.CodSucu}') update CORRELSIS set Correl_Prefij = '{correlNCre.ValueStr}', CorrelInt = '{correlNCre.ValueInt}', Correl_Inici = {correlNCre.Desde}, Correl_Final = {correlNCre.Hasta} where codsucu = '{oC.CodSucu}' and Correl_Prefij = '{oC.CodSucu}';
        ELSE IF NOT EXISTS(SELECT Correl_Prefij FROM CORRELSIS WHERE Correl_Prefij = '{correlNCre.ValueStr}' and CorrelInt = '{correlNCre.ValueInt}' and Correl_Inici = {correlNCre.Desde} and Correl_Final = {correlNCre.Hasta}) 
        INSERT INTO CORRELSIS (Correl_Prefij, CorrelInt, Correl_Inici, Correl_Final, CODSUCU) VALUES ('{correlNCre.ValueStr}', '{correlNCre.ValueInt}', {correlNCre.Desde}, {correlNCre.Hasta}, '{oC.CodSucu}');"
        Return ConnectorPrimary.Ejecutar(ConnectionString)
    End Function

    Public Shared Function getSACORRELSIS(oTF As cCydeTra) As cCorrelativos
        Dim tipoSA As String = ""
        Dim oTrERP As CydeTra.cTransERP = oTF.oTransERP
        ' CodPais "058" and "507" pick "NCFI" for credit notes and "FACI" otherwise. For "506" the
        ' client type decides: 0 or 3 give "FACI", 2 gives "FCIT", and anything else gives "FACB".
        ' Any other CodPais leaves "" and matches only a TipoTR of ''.
        Select Case oTF.oConfig.CodPais
            Case "058", "507"
                tipoSA = If(oTrERP.TipoFac = "NC", "NCFI", "FACI")
            Case "506"
                Select Case oTrERP.oClient.TipoCli
                    Case 0, 3
                        tipoSA = "FACI"
                    Case 2
                        tipoSA = "FCIT"
                    Case Else
                        tipoSA = "FACB"
                End Select
        End Select

        ' Desde is the last used number plus one and Hasta the range end. A NULL CorrelInt maps as
        ' 0.
        ConnectionString = $"SELECT Correl_Prefij as ValueStr, coalesce(CorrelInt, 0) as ValueInt, (Correl_Ultim+1) Desde, (Correl_Final) Hasta  FROM CORRELSIS WHERE CODSUCU = '{oTF.oConfig.CodSucu}' AND TipoTR = '{tipoSA}'"
        Return ConnectorPrimary.Objeto(Of cCorrelativos)(ConnectionString)
    End Function


    ''' <summary>Devuelve el codigo del prefijo de la caja</summary>
    Public Shared Function getPrefijoFacturaPuntoVentas(oConf As cConfig) As String
        ' UNION merges the four prefix sources and drops duplicates. Without ORDER BY, the first
        ' value returned is whichever row the server places first, and an empty result throws.
        ConnectionString = $"select Observa as PREFIJO from SACENTROS where CodSucu = '{oConf.CodSucu}' 
                union 
                SELECT Observa as PREFIJO FROM SASUCURSAL WHERE CodSucu = '{oConf.CodSucu}' 
                union
                select OBSERVA as PREFIJO FROM SACONF WHERE CodSucu = '{oConf.CodSucu}' 
                union 
                select COMENTARIO as PREFIJO from SACONTABLES where NOMBRE = '{oConf.CodSucu}'  "
        Return ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0).ToString
    End Function

    ''' <summary>Devuelve el codigo del prefijo de la caja</summary>
    Public Shared Function getPrefijoFactura(C As cConfig) As String
        ' Returns the first column of the branch's placeholder row, the one whose Correl_Prefij
        ' equals the branch code, as putSACORRELSIS also uses it.
        ConnectionString = $"select * from CORRELSIS where CODSUCU = '{C.CodSucu}' and Correl_Prefij = '{C.CodSucu}' "
        Return ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0).ToString
    End Function

    ''' <summary>Devuelve el codigo del prefijo de la caja</summary>
    Public Shared Function getPrefijoFacturaElectronica(C As cConfig) As String
        ' Returns the first column of whichever CORRELSIS row of the branch comes back first.
        ConnectionString = $"select * from CORRELSIS where CODSUCU = '{C.CodSucu}'  "
        Return ConnectorPrimary.Tabla(ConnectionString).AsEnumerable()(0)(0).ToString
    End Function

    Public Shared Function getPrefijos(C As cConfig) As List(Of String)
        ConnectionString = $"select Correl_Prefij as Prefijo from CORRELSIS where CODSUCU = '{C.CodSucu}' "
        Dim oT As DataTable = ConnectorPrimary.Tabla(ConnectionString)
        ' Every prefix of the branch is returned as text, in the order the server returns them.
        Dim liP As List(Of String) = (From pr As DataRow In oT.AsEnumerable Select Prefijo = pr.Item("Prefijo").ToString()).ToList
        Return liP
    End Function


End Class
