Imports System.Data.Odbc
Imports CydeTra
Imports CydeTra.Extensiones.Extensiones
Imports TalteRex.Extensiones
Imports App
''' <summary>
''' Reads a sale from an ODBC source and writes the fiscal result back. ObtenerDatos runs the reads
''' in order: the header first, then the client, detail lines and payments, all keyed by that
''' header. putRespuesta records the outcome. Each query method builds its SQL into the shared
''' SharedServices.ConnectionString and passes it to getDatosTabla or eliminarDocumento, so that
''' text holds only until the next call. Credenciales(3) is the prefix placed before each "::" table
''' name.
''' </summary>
Public Class ADHANAODBC
    ' Log file of the queries (under ErrorLogPath), the names of the reads in error messages, the
    ' credit/debit note kinds (cTransERP.Tipo) and the credit-note TipoFac.
    Private Const sAQUI As String = "{0}ADHANAODBC.log"
    Private Const mCODCLI As String = "cliente"
    Private Const mITEMSTRANS As String = "detalles"
    Private Const mPAGOS As String = "pagos"
    Private Const mENCABEZADOS As String = "encabezados"
    Private Const mNOTA_CREDIT As String = "NC"
    Private Const mNOTA_DEBITO As String = "ND"
    Private Const mTIPOFAC As String = "N"
    Private Const ENTER As String = vbCrLf

    ''' <summary>
    ''' Looks the client up by CodClie in clientes, taking the cedula from cxc_ivss, and in
    ''' factclie. It uses the first row returned and maps the raw TipoCli to the code used
    ''' downstream. A missing client yields a new cClient with no mapping applied.
    ''' </summary>
    Public Shared Function getCliente(oTranERP As cTransERP, oConfig As cConfig) As cClient
        Dim InicialQuery = oConfig.oOtraFuenteDatos.Credenciales(3)
        ' The code is enclosed in double quotes inside the query, so double quotes are doubled:
        ' A"B becomes A""B.
        Dim Codigo = SqlTexto(oTranERP.CodClie, """")
        ' The text uses only placeholders {0}, {1}, {2} and {4}, and String.Format ignores the
        ' surplus argument.
        SharedServices.ConnectionString = String.Format(
<SQL>SELECT
            clientes.Codcli    as CodClie,
            clientes.Descrip    as Descrip,
            clientes.Direc1     as Direc1,
            clientes.RIF        as Rif,
            cxc_ivss.ci         as Cedula,
            clientes.Telef      as Telef,
            clientes.Email      as Email,
            clientes.CodPostal  as Postal,
            clientes.TipoCli    as TipoCli,
            Clientes.Direc2     as Direc2
    from {0}::clientes clientes
    LEFT JOIN {1}::cxc_ivss cxc_ivss
    on clientes.codcli=cxc_ivss.codclie
    where clientes.Codcli = "{4}"
UNION
    SELECT Codclie as CodClie, Descrip, Direc1, Rif, Cedula, Telef, Email, Postal, 0 as TipoCli, Direc2 FROM {2}::factclie where Codclie = "{4}"
</SQL>.Value, InicialQuery, InicialQuery, InicialQuery, InicialQuery, Codigo)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(sAQUI, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)
        ' With no row, FirstOrDefault gives Nothing and the Else branch returns an empty cClient.
        Dim odCliente As cClient = getDatosTabla(SharedServices.ConnectionString, mCODCLI, oConfig).toLista(Of cClient).FirstOrDefault()
        If Not IsNothing(odCliente) Then
            Dim TipoCliente As Integer = 0
            ' Raw types map as follows: 1 and 5 to 0, 2 to 1, 4 to 2, and 3 or anything else to 3.
            ' A row from factclie carries TipoCli 0, so it ends up as 3.
            Select Case odCliente.TipoCli
                Case 1
                    TipoCliente = 0
                Case 5
                    TipoCliente = 0
                Case 2
                    TipoCliente = 1
                Case 4
                    TipoCliente = 2
                    ' Only type 4 merges the addresses, with Direc2 first: Direc2 "Edif A" and
                    ' Direc1 "Calle 5" give "Edif A Calle 5".
                    odCliente.Direc1 = $"{odCliente.Direc2} {odCliente.Direc1}"
                Case 3
                    TipoCliente = 3
                Case Else
                    TipoCliente = 3
            End Select
            ' Clase is overwritten only for credit and debit notes.
            Select Case oTranERP.Tipo
                Case mNOTA_CREDIT, mNOTA_DEBITO
                    odCliente.Clase = oTranERP.Tipo
                Case Else
            End Select
            ' Direc2 is cleared for every client found, after the type 4 merge has used it.
            odCliente.Direc2 = ""
            odCliente.TipoCli = TipoCliente
            Return odCliente
        Else
            Return New cClient
        End If
    End Function

    ''' <summary>
    ''' Opens a new ODBC connection per call, runs SQLDatos as a query and fills a fresh DataTable.
    ''' On any failure it shows a blocking message box naming SQLCampos and returns Nothing instead
    ''' of a table. The Using blocks dispose the connection, command and adapter either way.
    ''' </summary>
    Private Shared Function getDatosTabla(SQLDatos As String, SQLCampos As String, oConfig As cConfig) As DataTable
        Dim tabla As New DataTable
        Dim servidor As String = oConfig.oOtraFuenteDatos.Credenciales(0)
        Dim usuario As String = oConfig.oOtraFuenteDatos.Credenciales(1)
        Dim clave As String = oConfig.oOtraFuenteDatos.Credenciales(2)
        ' Doubled braces in the interpolated string produce literal braces around the driver name.
        Dim cadenaConexion As String = $"DRIVER={{Proginet Data Source}};PORT=19000;SERVER={servidor};UID={usuario};PWD={clave};"
        Try

            Using oConn As New OdbcConnection(cadenaConexion)
                oConn.Open()
                Using oComand As OdbcCommand = oConn.CreateCommand
                    oComand.CommandText = SQLDatos
                    Using adaptador As OdbcDataAdapter = New OdbcDataAdapter(oComand)
                        Dim datosEncontrados As Integer = adaptador.Fill(tabla)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Dim respuesta = MsgBox($"Error buscando {SQLCampos}." & ENTER & ex.Message, MsgBoxStyle.OkOnly, "Spooler Fiscal")
            Return Nothing
        End Try
        Return tabla
    End Function

    ''' <summary>
    ''' Runs SqlD as a non-query on its own connection and returns the number of affected rows. It
    ''' executes whatever statement it is given; putRespuesta passes it an update. A failure shows a
    ''' message box and returns 0, the same result as a statement that matched no rows.
    ''' </summary>
    Private Shared Function eliminarDocumento(SqlD As String, SQLCampos As String, oConfig As cConfig) As Integer
        Dim registros As Integer = 0
        Dim servidor As String = oConfig.oOtraFuenteDatos.Credenciales(0)
        Dim usuario As String = oConfig.oOtraFuenteDatos.Credenciales(1)
        Dim clave As String = oConfig.oOtraFuenteDatos.Credenciales(2)
        Dim cadenaConexion As String = $"DRIVER={{Proginet Data Source}};PORT=19000;SERVER={servidor};UID={usuario};PWD={clave};"
        Try

            Using oConn As New OdbcConnection(cadenaConexion)
                oConn.Open()
                Using oComand As OdbcCommand = oConn.CreateCommand
                    oComand.CommandText = SqlD
                    registros = oComand.ExecuteNonQuery
                End Using
            End Using
        Catch ex As Exception
            MsgBox($"Error eliminando {SQLCampos}." & ENTER & ex.Message, MsgBoxStyle.OkOnly, "Spooler Fiscal")

        End Try
        Return registros
    End Function

    ''' <summary>
    ''' Doubles every occurrence of the enclosing quote (an apostrophe by default), so O'Neil
    ''' becomes O''Neil. Nothing comes back as Nothing, which String.Format and interpolation insert
    ''' as an empty string.
    ''' </summary>
    Private Shared Function SqlTexto(valor As String, Optional comilla As String = "'") As String
        If valor Is Nothing Then Return valor
        Return valor.Replace(comilla, comilla & comilla)
    End Function

    ''' <summary>
    ''' Reads the detail lines of one transaction by joining renglon_item to Transacc on numunico
    ''' and codusua. Lines are filtered to the transaction's NroUnico and CodUsua and ordered by
    ''' reng_neto. Each line is then tagged with a VAT type taken from CodTaxs.
    ''' </summary>
    Public Shared Function getDetalles(oTran As cTransERP, oConfig As cConfig) As List(Of cItemTrans)
        Dim InicialQuery = oConfig.oOtraFuenteDatos.Credenciales(3)
        Dim CampoUsuario As String = $"where transacc.numunico = '{SqlTexto(CStr(oTran.NroUnico))}' and transacc.codusua = '{SqlTexto(oTran.CodUsua)}'"
        ' Only {0}, {1} and {7} appear in the text; {7} is the where clause.
        SharedServices.ConnectionString = String.Format(
"
    select
    transacc.numunico    as NroUnico,
    transacc.codusua    as CodUsua,
    transacc.reng_neto  as ItemNumero,
    renglon_item.Cantidad    as Cant_R,
    renglon_item.destino    as Destino,
    transacc.codauto as CodAutor,
    renglon_item.preuni    as PrecioSinIvaSinDesc,
    renglon_item.preuni_base as PrecioSinIvaSinDescMayor,
    renglon_item.ordcom as NroControl,
    renglon_item.preuni_iva as PrecioSinIva2,
    renglon_item.preuni_iva_base as PrecioSinIva2Mayor,
    transacc.codesta as CodEsta,
    renglon_item.codubic as CodUbic,
    renglon_item.codserv as CodServ,
    renglon_item.unidad_vendida as NUM_FACT,
    renglon_item.mont_neto as MontoNeto,
    renglon_item.mont_neto_base as MontoNetoMayor,
    renglon_item.mont_iva as MontoIva,
    renglon_item.mont_iva_base as MontoIvaMayor,
    renglon_item.mont_bruto_base as MontoBrutoMayor,
    renglon_item.mont_bruto as MontoBruto,
    renglon_item.dcto_mont_neto_linea as Descuento1,
    renglon_item.Recargo as Recargo,
    0  as PorcRecargoGlobal,
    100 as PorcDescuentoGlobal,
    renglon_item.pordcto1 as PorcDesc1,
    renglon_item.IvaItem as CodTaxs
    from (select * from {0}::renglon_item) renglon_item 
    inner join (select * from {1}::Transacc) transacc
        on renglon_item.numunico = transacc.numunico 
        and renglon_item.codusua = transacc.codusua
    {7}
ORDER BY transacc.reng_neto
", InicialQuery, InicialQuery, InicialQuery, InicialQuery, InicialQuery, InicialQuery, InicialQuery, CampoUsuario, InicialQuery, InicialQuery, InicialQuery, InicialQuery, InicialQuery, InicialQuery, InicialQuery, CampoUsuario)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(sAQUI, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)
        Dim lItemsTrans = getDatosTabla(SharedServices.ConnectionString, mITEMSTRANS, oConfig).toLista(Of cItemTrans)
        Dim litemsTemp As New List(Of cItemTrans)
        For Each item In lItemsTrans
            Dim TipoItemIva As Integer
            ' GRAV maps to 1, FRANQ to 2 and ALTA to 3; any other value maps to 0.
            Select Case item.CodTaxs
                Case "GRAV"
                    TipoItemIva = 1
                Case "FRANQ"
                    TipoItemIva = 2
                Case "ALTA"
                    TipoItemIva = 3
                Case Else
                    TipoItemIva = 0
            End Select
            item.TipoIVA = TipoItemIva
            litemsTemp.Add(item)
        Next
        Return litemsTemp
    End Function

    ''' <summary>
    ''' Wraps getTransacciones. Any exception clears SpoolerRunning, shows an error box and returns
    ''' an empty list, so ObtenerDatos sees no header instead of an exception.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As cConfig, oBuscar As cTransaccion) As List(Of cTransERP)
        Try
            Return getTransacciones(oConfig, oBuscar)
        Catch ex As Exception
            FiscalGlobals.SpoolerRunning = False

            Dim respuesta = MsgBox("Error al consultar la transacción", MsgBoxStyle.OkOnly, "Error")
            Return New List(Of cTransERP)

        End Try

    End Function

    ''' <summary>
    ''' Reads one transaction's payment split from Distribucion_Pagos. formpago, formpago4,
    ''' formpago2, formpago3 and formpago5 fill Contado, Credito, CancelE, CancelT and CancelC of a
    ''' new cTransERP. With no matching row it returns Nothing, which ObtenerDatos checks before
    ''' copying.
    ''' </summary>
    Public Shared Function getPagos(oTran As cTransERP, oConfig As cConfig) As cTransERP
        Dim InicialQuery = oConfig.oOtraFuenteDatos.Credenciales(3)
        Dim WhereTransacc As String = $"where transacc.numunico = '{SqlTexto(CStr(oTran.NroUnico))}' and transacc.codusua = '{SqlTexto(oTran.CodUsua)}'"
        SharedServices.ConnectionString = String.Format(
"
select
    {0}::Distribucion_Pagos.formpago as Contado,
    {0}::Distribucion_Pagos.formpago4 as Credito,
    {0}::Distribucion_Pagos.formpago2 as CancelE,
    {0}::Distribucion_Pagos.formpago3 as  CancelT,
    {0}::Distribucion_Pagos.formpago5 as  CancelC
from {1}::Transacc transacc
inner join {0}::Distribucion_Pagos
	on transacc.numunico = {0}::Distribucion_Pagos.numunico
	and transacc.codusua = {0}::Distribucion_Pagos.codusua
{4}
", InicialQuery, InicialQuery, InicialQuery, InicialQuery, WhereTransacc, InicialQuery, InicialQuery, InicialQuery, InicialQuery, WhereTransacc)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(sAQUI, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)
        Return getDatosTabla(SharedServices.ConnectionString, mPAGOS, oConfig).toLista(Of cTransERP).FirstOrDefault

    End Function

    ''' <summary>
    ''' Unions two header sources. The first is Transacc rows whose status is empty, with client
    ''' data from factclie. The second is point-of-sale rows from pos_movto and pos_otros, matched
    ''' to Transacc and factclie. In the second half, Total is pos_otros.total when CodOperView is
    ''' MONTO_BS_IMP or MONTOBS, and tot_mont_moneda1 otherwise. PrecioSinIva is Total/1.16 and
    ''' MontoDescuento is the remainder, so 116 gives 100 and 16.
    ''' </summary>
    Public Shared Function getTransacciones(oConfig As cConfig, oBuscar As cTransaccion)
        Dim InicialQuery = oConfig.oOtraFuenteDatos.Credenciales(3)
        Dim FromTransacc As String = $";"
        Dim WhereTransacc As String = ""
        Dim comentario As String = ""
        ' Given a search number, the same numunico and codusua filter is inserted into both halves
        ' at {3} and {7}. With an empty number no filter is added, and both halves return every
        ' row.
        If oBuscar.Numero.Length > 0 Then
            WhereTransacc = $"where transacc.numunico = '{SqlTexto(oBuscar.Numero)}' and transacc.codusua = '{SqlTexto(oBuscar.Estacion)}'"
            FromTransacc = ""
            comentario = $"Por ID: {oBuscar.Estacion}-{oBuscar.Numero}"
        End If
        ' A numfactu that starts with 0 and ends in digit 0, such as 0001230, gives TipoFact 1 and
        ' dias from transacc.dias. One ending in 2, such as 0001232, gives TipoFact 2 and dias 2.
        ' A number not starting with 0 gives TipoFact 2 and transacc.dias. The %%% markers are
        ' literal text: CodEstado, CodCiudad, CodZona and SignoOp always return them, and CodVend,
        ' CodForma and CodDptoOrg use them as fallbacks.
        SharedServices.ConnectionString = String.Format(
"
SELECT
	transacc.haber  as Total,
    fact.descrip    as Descrip,
    fact.direc1     as Direc1,
    fact.rif        as Rif,
    fact.cedula     as Cedula,
    fact.telef      as Telef,
    fact.email      as Email,
    fact.postal     as Postal,
    transacc.desct  as MontoDescuento,
    transacc.TotalItems as PrecioSinIva,
    transacc.Acuenta as RetenIVA,
    transacc.fletes  as Flete,
    transacc.Haber  as MontoTotal_1,
    transacc.totimpue  as MontoTotal_2,
    fact.codMoneda as CodMoneda,
    case when left(transacc.numfactu, 1)= '0' then case when right(rtrim(transacc.numfactu), 1)*1 = 0 then transacc.dias else right(rtrim(transacc.numfactu), 1)*1 end else transacc.dias end as dias,
    transacc.fechope    as Fecha,
    transacc.numUnico    as NumeroUnico,
    transacc.codusua    as CodUsua,
    transacc.reng_neto  as ItemNumero,
    transacc.paren2 as TipoOper,
    transacc.paren1 as Paren1,
    transacc.ctadeposito as TotalItems,
    case when left(transacc.numfactu, 1)= '0' then case when right(rtrim(transacc.numfactu), 1)*1 = 0 then 1 else 2 end else 2  end as TipoFact,
    fact.codClie    as CodClie,
    transacc.codvend    as CodVend,
    transacc.codsucu    as CodSucu,
    transacc.numfactu    as NumFactu,
    transacc.cod_forma    as CodForma,
    transacc.coddpto as CodDptoOrg,
    transacc.codestado as CodEstado,
    transacc.codciu as CodCiudad,
    transacc.codzona as CodZona,
    signo_op as SignoOp,
    transacc.concepto0 estado
    From (select * from {0}::Transacc Where status='') transacc left join (select * from {1}::facturas) facturas on transacc.numfactu = facturas.numfactu and transacc.codauto = facturas.codauto inner join {1}::factclie fact on transacc.codclie = fact.codclie {3}
UNION
select
case when pos_otros.CodOperView = 'MONTO_BS_IMP' Or pos_otros.CodOperView = 'MONTOBS' then pos_otros.total else pos_movto.tot_mont_moneda1 end as Total,
    fact.descrip    as Descrip,
    fact.direc1     as Direc1,
    fact.rif        as Rif,
    fact.cedula     as Cedula,
    fact.telef      as Telef,
    fact.email      as Email,
    fact.postal     as Postal,
    case when pos_otros.CodOperView = 'MONTO_BS_IMP' Or pos_otros.CodOperView = 'MONTOBS' then pos_otros.total else pos_movto.tot_mont_moneda1 end  - case when pos_otros.CodOperView = 'MONTO_BS_IMP' Or pos_otros.CodOperView = 'MONTOBS' then pos_otros.total else pos_movto.tot_mont_moneda1 end/(1.16) as MontoDescuento,
    case when pos_otros.CodOperView = 'MONTO_BS_IMP' Or pos_otros.CodOperView = 'MONTOBS' then pos_otros.total else pos_movto.tot_mont_moneda1 end/(1.16) as PrecioSinIva,
    pos_movto.iva_tasa_gen as RetenIVA,
    0  as Flete,
    case when pos_otros.CodOperView = 'MONTO_BS_IMP' Or pos_otros.CodOperView = 'MONTOBS' then pos_otros.total else pos_movto.tot_mont_moneda1 end  as MontoTotal_1,
    case when pos_otros.CodOperView = 'MONTO_BS_IMP'Or pos_otros.CodOperView = 'MONTOBS' then pos_otros.total else pos_movto.tot_mont_moneda1 end  as MontoTotal_2,
   fact.codMoneda as CodMoneda,
  1  as Dias,
    pos_movto.fec_hor_ini_fac    as Fecha,
    right(pos_movto.num_fact,7)   as NumeroUnico,
    pos_movto.num_estac    as CodUsua,
    transacc.reng_neto  as ItemNumero,
    transacc.paren2 as TipoOper,
    0 as Paren1,
    0 as TotalItems,
    '1' as TipoFact,
    fact.codclie as CodClie,
    ifnull(transacc.codvend,'%%%CODVEND%%%') as CodVend,
    pos_movto.num_maquin as CodSucu,
    right(pos_movto.num_fact,7)    as NumFactu,
    case when pos_otros.CodOperView = 'EFECTIVO_BS_IMP' Or pos_otros.CodOperView = 'EFECTIVO_BS' then 'EFEC' else '%%%CODFORMA%%%' end as CodForma,
    min(ifnull(transacc.coddpto, '%%%CODDPTOORG%%%')) as CodDptoOrg,
    ('%%%CODESTADO%%%') as CodEstado,
    ('%%%CODCIUDAD%%%') as CodCiudad,
    ('%%%CODZONA%%%') as CodZona,
    ('%%%SIGNOOP%%%') as SignoOp,
     'NO' as estado
FROM (select * from {4}::pos_movto) pos_movto
inner join (select * from {4}::pos_otros) pos_otros
on	pos_movto.FEC_HOR_INI_FAC = pos_otros.FEC_HOR_INI_FAC
	and  pos_movto.num_fact = pos_otros.num_fact
	and     pos_movto.num_estac = pos_otros.num_estac
left join (select * from {5}::facturas) facturas
	  on pos_movto.num_fact = facturas.numfactu
       and facturas.status = '' and pos_movto.seudoEsta = facturas.codauto
left join (select * from {5}::Transacc) transacc
	on	transacc.numunico = right(pos_movto.num_fact,7)
	and transacc.codauto = pos_movto.num_estac
inner join {5}::factclie fact
	on	transacc.codclie = fact.codclie
   {7}
Group by seudoesta, pos_movto.num_fact
order by transacc.numunico desc, transacc.reng_neto desc
", InicialQuery, InicialQuery, FromTransacc, WhereTransacc, InicialQuery, InicialQuery, FromTransacc, WhereTransacc)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(sAQUI, FiscalGlobals.ErrorLogPath, comentario), SharedServices.ConnectionString)
        Return getDatosTabla(SharedServices.ConnectionString, mENCABEZADOS, oConfig).toLista(Of cTransERP)
    End Function

    ''' <summary>
    ''' Assembles a full sale for the transaction in oTF. It reloads the header by NroUnico and
    ''' CodUsua, then attaches the client, detail lines, tax summary and payments, all read using
    ''' the reloaded header. If no header is found it returns SELBERIX.EmptySale() and reads nothing
    ''' else.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        Dim oTran As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig
        Dim oTransBuscar As cTransaccion = New cTransaccion With {
            .Numero = oTran.NroUnico,
            .Estacion = oTran.CodUsua
        }
        ' When the search matches several rows, only the first is used, following the query's
        ' descending order.
        Dim auxTrans As cTransERP = (getEncabezados(oConfig, oTransBuscar)).FirstOrDefault
        If IsNothing(auxTrans) Then Return SELBERIX.EmptySale()
        Dim oCliente As cClient = getCliente(auxTrans, oConfig)
        Dim lItems As List(Of cItemTrans) = getDetalles(auxTrans, oConfig)
        Dim lItemsTax As List(Of cTax) = ADSAPSQL.lItemsTransTolItemsTax(lItems)
        Dim oPays As cTransERP = getPagos(auxTrans, oConfig)
        auxTrans.oClient = oCliente
        auxTrans.lItemsTrans = lItems
        auxTrans.lItemsTax = lItemsTax
        ' The client's name, address and phone replace the header's only when the mapped type is
        ' not 0, so raw types 1 and 5 keep the header values.
        If Not oCliente.TipoCli = 0 Then
            auxTrans.Descrip = oCliente.Descrip
            auxTrans.Direc1 = oCliente.Direc1
            auxTrans.Telef = oCliente.Telef
        End If
        With auxTrans
            ' lPays is reset to an empty list every time, and the five payment amounts are copied
            ' only when a payment row exists.
            .lPays = New List(Of cPay)
            If Not IsNothing(oPays) Then
                .Contado = oPays.Contado
                .Credito = oPays.Credito
                .CancelE = oPays.CancelE
                .CancelT = oPays.CancelT
                .CancelC = oPays.CancelC
            End If
        End With
        ' The credit-note kind is tested on the incoming transaction, not on the reloaded header.
        If oTran.TipoFac = mTIPOFAC Then auxTrans.oReferencia = New cReferencia With {.HaciendaRespuesta = ""}
        ' The station code always comes from the first configured CodEsta value and overrides any
        ' value read.
        auxTrans.CodEsta = oConfig.CodEsta.lGetValue(0)
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(sAQUI, FiscalGlobals.ErrorLogPath), auxTrans.toJson())
        Return auxTrans
    End Function

    ''' <summary>
    ''' Writes the provider outcome into report_fiscal and into the transaction's concepto0. Rows
    ''' are matched by NroUnico and by CodUsua against codestac. Returns eliminarDocumento's
    ''' affected-row count, which is 0 on failure.
    ''' </summary>
    Public Shared Function putRespuesta(oTF As cCydeTra)
        Dim oTran As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig
        Dim oRespProv As cRespProv = oTF.oRespProv
        Dim InicialQuery = oConfig.oOtraFuenteDatos.Credenciales(3)
        Dim FromTransacc As String = $"FROM {InicialQuery}::transacc "
        Dim Estado As String
        Select Case oTran.TipoFac
            Case mTIPOFAC
                FromTransacc = $"FROM {InicialQuery}::transacc "
            Case Else
        End Select
        Dim haciendaRespuesta As String = ""
        Dim vxbase64 As String = ""
        Dim tbase64 As String = ""
        Dim wsrespuesta As String = ""
        Dim ProveedorRespuesta As String = ""
        ' On success, Estado is PROCE and the Hacienda, XML, transaction and provider texts are
        ' stored, while concepto5 is written as empty. On error, Estado is ERROR and only the
        ' web-service reply is kept, so the other columns are written as empty strings.
        If (Not oRespProv.EsError) Then
            Estado = "PROCE"
            haciendaRespuesta = oRespProv.HaciendaRespuesta
            vxbase64 = oRespProv.XMLBase64Bytes
            tbase64 = oRespProv.TransBase64Bytes
            ProveedorRespuesta = oRespProv.ProveedorRespuesta
        Else
            Estado = "ERROR"

            wsrespuesta = oRespProv.WSRespuesta
        End If
        ' Column map: concepto6 and concepto4 receive the provider reply, concepto8
        ' HaciendaRespuesta, Concepto9 the XML base64 and Concepto7 the transaction base64.
        ' concepto5 gets the web-service reply with quotes removed, and the transaction's
        ' concepto0 gets the state.
        SharedServices.ConnectionString = String.Format(
"update rep set
rep.concepto6='{6}',
trans.concepto0 = '{2}',
rep.concepto8 = '{3}',
rep.Concepto9 = '{4}',
rep.Concepto7 = '{5}',
rep.concepto4 = '{6}',
rep.concepto5 = '{7}',
trans.concepto0 = '{2}'
from {0}::report_fiscal rep
inner join (select * {1}) trans
	on trans.numunico = rep.numunico
	and trans.codusua = rep.codestac
where trans.numunico = '{9}' and trans.codusua = '{8}'
", InicialQuery, FromTransacc, Estado, SqlTexto(haciendaRespuesta), SqlTexto(vxbase64), SqlTexto(tbase64), SqlTexto(ProveedorRespuesta), SqlTexto(wsrespuesta.deleteQuotes()), SqlTexto(oTran.CodUsua), SqlTexto(CStr(oTran.NroUnico)))
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile(String.Format(sAQUI, FiscalGlobals.ErrorLogPath), SharedServices.ConnectionString)
        Return eliminarDocumento(SharedServices.ConnectionString, String.Empty, oConfig)
    End Function
End Class
