' Handles Costa Rica data access. It reads customer exemption data and CABYS item codes from
' numbered TablaAdic tables, and writes the electronic invoice correlative into sales and
' delivery-note rows. It also updates customer records and creates the additional tables at setup.
' The table number for each origin and group comes from SpoolerQueries.getSAAGRUPOSAliasGrp, and 0
' there means no table is assigned. SQL is built as text in SharedServices.ConnectionString and
' run through SharedServices.ConnectorPrimary, with most text values quote-doubled first.
Imports App
Imports TalteRex
Imports CydeTra

Public Class CostaRicaDataAccess
    ''' <summary>
    ''' Returns the sale customer's row from the table assigned to group COMPR/EXC_CR. With no table
    ''' assigned (0), it returns an empty object without querying.
    ''' </summary>
    Public Shared Function getDatosExoneracionCR(oVn As cTransERP) As cExoneracionClienteCR
        Dim oSAAGRUPOS As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp("COMPR", "EXC_CR")
        Dim sTabla As String = String.Format("TablaAdic{0}", oSAAGRUPOS.TablaAdic)
        If oSAAGRUPOS.TablaAdic > 0 Then
            SharedServices.ConnectionString = String.Format(
                "select * from {0} where CodClie = '{1}'", sTabla, SqlTexto(oVn.CodClie))
            Return SharedServices.ConnectorPrimary.Objeto(Of cExoneracionClienteCR)(SharedServices.ConnectionString)
        Else
            Return New cExoneracionClienteCR
        End If
    End Function
    ''' <summary>
    ''' Writes the correlative into the invoice lines and their VDTAFSAL rows. It also writes the
    ''' same number as CorNotaEntrega on the NEN_N delivery note that has the same NumeroD. On error
    ''' it shows a message and calls putErrorFact, then returns the response either way.
    ''' </summary>
    Public Shared Function putCorrelativoFacturaElectronica(oTF As CydeTra.cCydeTra) As TalteRex.cRespTran
        Dim oTrans As cTransERP = oTF.oTransERP
        Dim oConfig = oTF.oConfig

        Dim sCodSucu As String = SqlTexto(oTrans.CodSucu)
        Dim sNumeroD As String = SqlTexto(oTrans.NumeroD)
        ' Ready-made SET clause; e.g. ValueInt 125 gives NroFactura = '125'. It fills {1} in both
        ' invoice updates and also appears in the error message.
        Dim sNumeroDCamp = String.Format("NroFactura = '{0}'", oTrans.oCorrelativos.ValueInt)
        Dim sTipoFac As String = "CFG_N"

        ' Customer type 2 selects CFG_A. Type 1 and any other value keep CFG_N.
        Select Case oTrans.oClient.TipoCli
            Case 1
                sTipoFac = "CFG_N"
            Case 2
                sTipoFac = "CFG_A"
        End Select

        SharedServices.ConnectionString = String.Format(
            "UPDATE VENTA SET {1} WHERE CodSucu = '{0}' and TipoFac = '{2}' AND NumeroD = '{3}' AND TipoTran = 'V';" & vbNewLine &
            "UPDATE VDTAFSAL SET {1} WHERE CodSucu = '{0}' and TipoFac = '{2}' and DocOrigen = '{3}';" & vbNewLine &
            "UPDATE VENTA SET CorNotaEntrega = '{4}' WHERE CodSucu = '{0}' and TipoFac = 'NEN_N' AND NumeroD = '{3}';" & vbNewLine &
            "UPDATE VDTAFSAL SET CorNotaEntrega = '{4}' WHERE CodSucu = '{0}' and TipoFac = 'NEN_N' AND NroOrigen = '{3}';",
            sCodSucu, sNumeroDCamp, sTipoFac, sNumeroD, oTrans.oCorrelativos.ValueInt)

        ' All four statements go in one Transaccion call, and its response is the return value.
        Dim oRsp As cRespTran = SharedServices.ConnectorPrimary.Transaccion(SharedServices.ConnectionString)
        If oRsp.EsError Then
            MsgBox(String.Format("No se puede generar correlativo para la factura {0}", sNumeroDCamp), vbOKOnly, ProgramSettings.ProgramInfo.sNombre)
            SpoolerQueries.putErrorFact(oTF)
        End If
        Return oRsp
    End Function
    ''' <summary>
    ''' Finds active customers (Inactivo = 0) whose code, description or Rif equals the search text
    ''' exactly. TipoID is also returned as TipoID3, which putSACLIEcr writes back into TipoID.
    ''' </summary>
    Public Shared Function getSACLIEcr(sBuscar As String) As List(Of cClient)
        Dim sSQL As String
        sSQL = String.Format(
            "( CodClie = '{0}' or Descrip = '{1}' or Rif = '{2}' )",
            sBuscar.Replace("'", "''"), sBuscar.Replace("'", "''"), sBuscar.Replace("'", "''"))

        SharedServices.ConnectionString = String.Format(
            "SELECT *, TipoID as TipoID3 FROM SACLIE " &
            "WHERE {0} AND Inactivo = 0", sSQL)

        Return SharedServices.ConnectorPrimary.Listas(Of cClient)(SharedServices.ConnectionString)
    End Function
    ''' <summary>
    ''' Overwrites the type, address, contact, postal code and currency fields of one customer,
    ''' found by CodClie. TipoCli goes in as is, and every other value is quote-doubled.
    ''' </summary>
    Public Shared Function putSACLIEcr(oClie As cClient) As cRespTran
        SharedServices.ConnectionString = String.Format(
            "Update saclie set " & vbNewLine &
            "TipoCli = '{0}', " & vbNewLine &
            "TipoID = '{1}', " & vbNewLine &
            "Direc1 = '{2}', " & vbNewLine &
            "Direc2 = '{3}', " & vbNewLine &
            "Estado = '{4}', " & vbNewLine &
            "Ciudad = '{5}', " & vbNewLine &
            "Municipio = '{6}', " & vbNewLine &
            "Telef1 = '{7}', " & vbNewLine &
            "Email = '{8}', " & vbNewLine &
            "CodPostal = '{9}', " & vbNewLine &
            "EsMoneda = '{10}' " &
            "where CodClie = '{11}';",
            oClie.TipoCli, SqlTexto(oClie.TipoID3), SqlTexto(oClie.Direc1), SqlTexto(oClie.Direc2),
            SqlTexto(oClie.EstadoCod), SqlTexto(oClie.CiudadCod), SqlTexto(oClie.MunicipioCod), SqlTexto(oClie.Telef),
            SqlTexto(oClie.Email), SqlTexto(oClie.ZipCode),
            SqlTexto(oClie.EsMoneda), SqlTexto(oClie.CodClie))

        Return SharedServices.ConnectorPrimary.Transaccion(SharedServices.ConnectionString)
    End Function

    ''' <summary>
    ''' Runs the SACLIE setup before the VENTA one and always returns 1.
    ''' </summary>
    Public Shared Function crearTablasAdicionalCR()
        crearTablaAdicACLIE()
        Dim x = crearTablaAdicVentaExE()

        Return 1
    End Function

    ''' <summary>
    ''' Creates the SACLIE table only when group SACLIE/EXC_CR has number 0 and no existing table is
    ''' reported. The new number is the last used plus one, so TablaAdicUlt 4 gives TablaAdic5. If a
    ''' table is reported as existing, only a warning is shown. Returns 0 in every case.
    ''' </summary>
    Private Shared Function crearTablaAdicACLIE()
        Dim oSAAGRUPOS As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp("SACLIE", "EXC_CR")

        If oSAAGRUPOS.TablaAdic = 0 And oSAAGRUPOS.TablaAdicExiste = False Then
            Dim iNewTa = oSAAGRUPOS.TablaAdicUlt + 1
            Dim sTabla As String = String.Format("TablaAdic{0}", iNewTa)
            ' The group, and every SACAMPOS row with an empty CampoTabla, point at the new table
            ' in the first batch, before the table exists.
            SharedServices.ConnectionString = String.Format(
                "update SAAGRUPOS set TablaAdic = {1} " & vbNewLine &
                "where Origen = 'SACLIE' and Tipo = 'EXC_CR';" & vbNewLine &
                "UPDATE SACAMPOS SET CampoTabla = '{0}', GrupoTitu = 'EXC_CR', CampoTitu = '{0}' " & vbNewLine &
                "WHERE CampoTabla = ''" & vbNewLine, sTabla, iNewTa)
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
            ' The second batch creates the table with CodClie as key and EXC_CR defaulting to 'N'.
            ' It marks the SACLIE general serial inactive, seeds one row with an empty CodClie,
            ' and assigns the number to the SACAMPOS rows of SACLIE.
            SharedServices.ConnectionString = String.Format(
                "CREATE TABLE {0} " & vbNewLine &
                "( " & vbNewLine &
                "CodClie nvarchar(10) primary key, " & vbNewLine &
                "EXC_CR nvarchar(1) not null default('N') " & vbNewLine &
                ");" & vbNewLine &
                "ALTER TABLE {0} ADD CONSTRAINT DF_{0}_N_D_EXC_CR  DEFAULT ('N') FOR EXC_CR;" & vbNewLine &
                "ALTER TABLE {0} ADD CONSTRAINT DF_{0}_CodClie  DEFAULT ('') FOR CodClie;" & vbNewLine & vbNewLine &
                "update SASERIALES set Inactivo = 1 Where Seudonimo = 'SACLIE' and SerialGeneral = 1;" & vbNewLine &
                "insert into {0}(CodClie) values ('');" & vbNewLine &
                "update SACAMPOS set TablaAdic = {1} where Seudonimo = 'SACLIE';" & vbNewLine,
                sTabla, iNewTa)
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        ElseIf oSAAGRUPOS.TablaAdicExiste = True Then
            ' The name is rebuilt here only for the warning text; nothing is created.
            Dim iNewTa = oSAAGRUPOS.TablaAdicUlt + 1
            Dim sTabla As String = String.Format("TablaAdic{0}", iNewTa)
            MsgBox(String.Format(
                       "Se ha detectado que {0} Ya existe e intento crearla nuevamente, lo que representa un error en la DB." & vbNewLine &
                       "Analice e intente de nuevo, de persistir el error llame a SYNEZO su Socio tecnológico.", sTabla), vbExclamation, ProgramSettings.ProgramInfo.sNombre)
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Same flow as crearTablaAdicACLIE, but for VENTA/EXC_CR. This table holds per-document
    ''' columns with PorPrecio defaulting to 'N'. It has no primary key and gets no seed row.
    ''' </summary>
    Private Shared Function crearTablaAdicVentaExE()
        Dim oSAAGRUPOS As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp("VENTA", "EXC_CR")

        If oSAAGRUPOS.TablaAdic = 0 And oSAAGRUPOS.TablaAdicExiste = False Then
            Dim iNewTa = oSAAGRUPOS.TablaAdicUlt + 1
            Dim sTabla As String = String.Format("TablaAdic{0}", iNewTa)
            SharedServices.ConnectionString = String.Format(
                "update SAAGRUPOS set TablaAdic = {1} " & vbNewLine &
                "where Origen = 'VENTA' and Tipo = 'EXC_CR';" & vbNewLine &
                "UPDATE SACAMPOS SET CampoTabla = '{0}', GrupoTitu = 'EXC_CR', CampoTitu = '{0}' " & vbNewLine &
                "WHERE CampoTabla = ''" & vbNewLine, sTabla, iNewTa)
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
            SharedServices.ConnectionString = String.Format(
                "CREATE TABLE {0} " & vbNewLine &
                "( " & vbNewLine &
                "TipoTran nchar (1) not null, " & vbNewLine &
                "NumeroD nvarchar (20) not null, " & vbNewLine &
                "CodSucu nvarchar(15) not null, " & vbNewLine &
                "TipoFac nvarchar(7) not null, " & vbNewLine &
                "PorPrecio nvarchar(1) not null default('N'), " & vbNewLine &
                "NumDoc nvarchar (50) not null " & vbNewLine &
                ");" & vbNewLine &
                "ALTER TABLE {0} ADD CONSTRAINT DF_{0}_PorPrecio  DEFAULT ('N') FOR PorPrecio;" & vbNewLine & vbNewLine &
                "update SASERIALES set Inactivo = 1 Where Seudonimo = 'VENTA' and SerialGeneral = 1;" & vbNewLine &
                "update SACAMPOS set TablaAdic = {1} where Seudonimo = 'VENTA';" & vbNewLine,
                sTabla, iNewTa)
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        ElseIf oSAAGRUPOS.TablaAdicExiste = True Then
            Dim iNewTa = oSAAGRUPOS.TablaAdicUlt + 1
            Dim sTabla As String = String.Format("TablaAdic{0}", iNewTa)
            Dim optResp As MsgBoxResult = MsgBox(String.Format(
                       "Se ha detectado que {0} Ya existe e intento crearla nuevamente, lo que representa un error en la DB." & vbNewLine &
                       "Analice e intente de nuevo, de persistir el error llame a SYNEZO su Socio tecnológico.", sTabla), vbExclamation, ProgramSettings.ProgramInfo.sNombre)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Returns CABYS codes for the sale's items. The CABYS_CR value from the SAITEM/CABYS_CR table
    ''' joins ID11 in the SAITEM_CABYS_CR/CABYS_CR table. The inner joins drop items that lack
    ''' either row.
    ''' </summary>
    Public Shared Function getCodigoItemsCr(oVn As cTransERP) As List(Of cCodigoItemCr)
        Dim lItems = oVn.lItemsTrans.Select(Function(x) x.CodItem).ToList
        Dim iGrupoCabys = SpoolerQueries.getSAAGRUPOSAliasGrp("SAITEM", "CABYS_CR").TablaAdic
        Dim iGrupoCabysDet = SpoolerQueries.getSAAGRUPOSAliasGrp("SAITEM_CABYS_CR", "CABYS_CR").TablaAdic
        ' Items A and B give 'A','B'. An empty item list gives '', which matches no real code.
        Dim sItems As String = String.Format("'{0}'", String.Join("','", lItems.Select(Function(c) SqlTexto(c)).ToArray))
        Dim sTabla As String = String.Format("TablaAdic{0}", iGrupoCabys)
        Dim sTablaDet As String = String.Format("TablaAdic{0}", iGrupoCabysDet)
        SharedServices.ConnectionString = String.Format(
            "select it.CodItem, ex.CABYS_CR, exdet.ID10, exdet.ID11 from SAITEM as it with(nolock) inner join {0} as ex with(nolock) on " &
            "ex.CodItem = it.CodItem inner join {1} as exdet with(nolock) on " &
            "ex.CABYS_CR = exdet.ID11 where it.CodItem in ({2})", sTabla, sTablaDet, sItems)
        Return SharedServices.ConnectorPrimary.Listas(Of cCodigoItemCr)(SharedServices.ConnectionString)
    End Function

    ''' <summary>
    ''' Same quote-doubling as in ADVPos; Nothing becomes the empty string.
    ''' </summary>
    Private Shared Function SqlTexto(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function
End Class
