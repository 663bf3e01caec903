' Supplies the fiscal provider list for Argentina and, in ADColVP, SQL routines run against
' SharedServices.ConnectorPrimary. Those routines copy suppliers from BMPROV into SACLIE as
' clients, insert one SATRAN transaction, read a branch's SETT_ULTI_TICK_ID_KSYS from SAVITE, and
' delete a branch's transactions. Each routine first writes its SQL into the shared
' SharedServices.ConnectionString property and then passes that property to the connector. The
' property therefore still holds the last statement built once the call returns.
Imports App
Imports TalteRex.Extensiones

Public Class ProveedoresFactElec
    ''' <summary>
    ''' Returns a fresh single-item list holding only the "VP" provider built by
    ''' cProveedoresFiscales.Create.
    ''' </summary>
    Public Shared Function getArgentina() As List(Of cProveedoresFiscales)
        Return New List(Of cProveedoresFiscales) From {cProveedoresFiscales.Create("VP", "torvivio", True, False, 0)}
    End Function
End Class

Public Class ADColVP
    ''' <summary>The document kinds TFVPCol creates: invoice, credit note, debit note.</summary>
    Public Const DOC_TIPO_FACTURA As Integer = Auxiliares.enumTTrans.ventas
    Public Const DOC_TIPO_NOTA_CREDITO As Integer = Auxiliares.enumTTrans.notasCredito
    Public Const DOC_TIPO_NOTA_DEBITO As Integer = Auxiliares.enumTTrans.notasDebito
    ''' <summary>
    ''' Copies suppliers into SACLIE as clients and returns whatever Ejecutar returns. A supplier
    ''' qualifies when its RIF starts with J, P or G, its category is not T, and no client yet has
    ''' its prefixed code. Reruns therefore skip suppliers already copied.
    ''' </summary>
    Public Shared Function putClientesPruebas()
        ' TablaAdic of the group registered under alias TotalPrecio, used to build the group
        ' filter text.
        Dim iGrupo As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp("TotalPrecio", "").TablaAdic
        Dim sCondiGrupo As String = String.Format(" AND GRUP_CODI IN (SELECT CODIGO FROM SAGRUP WHERE TABLAADIC = {0})", iGrupo)
        ' Client codes are the supplier code prefixed with a dash, for example supplier 15 becomes
        ' client '-15'. Every copied client gets fixed defaults: active, condition 30, zone 1,
        ' currency 1, type -1 and today's date.
        SharedServices.ConnectionString = String.Format("INSERT INTO SACLIE " & _
                             "(CLIE_CODI,CLIE_RIF,CLIE_DESC,GRUP_CODI,CLIE_ACTI,CLIE_DIRE1,CLIE_DIRE2,CLIE_STAT,CLIE_TARI,CLIE_COND,ZONA_CODI,VEND_CODI,CLIE_TIPO,CLIE_ZONA,CLIE_BASI,MONE_CODI,CLIE_MONTO,CLIE_FECH, " & _
                             "CLIE_TELE,CLIE_TFAX,CLIE_INFO,CLIE_COBR,CLIE_CONT,CLIE_DIAS,CLIE_MDCR, CLIE_DESP,CLIE_RIFC, CLIE_CEDU,CLIE_CIUD,CLIE_CORR, CLIE_PERS,CLIE_NACI,CLIE_LOGI,CLIE_EQUI,SESI_ULTI,FECHA_FREC,HORA_FREC,CLIE_MOBILE) " & _
                             "SELECT '-'||mp.BMPROV_CODI as CLIE_CODI,mp.bmprov_rif as CLIE_RIF,mp.bmprov_raso as CLIE_DESC,{1} as GRUP_CODI,1 as CLIE_ACTI, " & _
                             "mp.bmprov_dire as CLIE_DIRE1,' ' as CLIE_DIRE2,0 as CLIE_STAT,0 as CLIE_TARI,30 as CLIE_COND,1 as ZONA_CODI,NULL as VEND_CODI,-1 as CLIE_TIPO,NULL as CLIE_ZONA,NULL as CLIE_BASI,1 as MONE_CODI,0 as CLIE_MONTO,CAST('NOW' as date) AS CLIE_FECH, " & _
                             "' ' as CLIE_TELE,'' AS CLIE_TFAX,'' as CLIE_INFO,NULL as CLIE_COBR,'' as CLIE_CONT,NULL as CLIE_DIAS,0 as CLIE_MDCR, NULL as CLIE_DESP, mp.bmprov_rif as CLIE_RIFC, NULL as CLIE_CEDU,NULL as CLIE_CIUD,NULL as CLIE_CORR, NULL AS CLIE_PERS,NULL as CLIE_NACI,NULL as CLIE_LOGI,'S' as CLIE_EQUI,NULL as SESI_ULTI, " & _
                             "CAST('NOW' as date) as FECHA_FREC,'10:01' as HORA_FREC,'' as CLIE_MOBILE " & _
                             "from BMPROV mp{0} WHERE (SELECT COUNT(*) FROM SACLIE WHERE CLIE_CODI = '-'||mp.BMPROV_CODI) = 0 AND SUBSTRING(mp.bmprov_rif FROM 1 FOR 1) IN ('J','P','G') AND mp.bmprov_cate NOT IN ('T')", sCondiGrupo, sCondiGrupo)
        Return SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
    End Function
    ''' <summary>
    ''' Builds a SATRAN insert whose values depend on sTipo. Sales and credit notes use a "3000" or
    ''' "0300" prefix before iCorre, branch "003", the cobros book, type ventas and rates 100 and
    ''' 19. Any other sTipo keeps the depositos type, the fiscal sales book, branch "0003", rates
    ''' 10000 and 1900 and the "0000" prefix. For example, iCorre 7 gives "30007" for a sale and
    ''' "00007" otherwise.
    ''' </summary>
    Public Shared Function putTransacciones(ByVal sCodSucu As String, ByVal sCodEsta As String, ByVal sTipo As String, ByVal iCorre As Integer, ByVal sNumeroR As String) As TalteRex.cRespTran
        Dim sTipo2 As String = Auxiliares.enumTTrans.depositos
        Dim iLibr As String = Auxiliares.enumLibrVentas.VentasFiscales
        Dim sNumeroC As String = ""
        Dim nPorcGrav As Decimal = 10000
        Dim nPorcTax As Decimal = 1900
        Dim sSucu As String = "0003"
        Dim sCondi = String.Format("0000{0}", iCorre)
        Select Case sTipo
            Case Auxiliares.enumTTrans.ventas
                sCondi = String.Format("3000{0}", iCorre)
                sSucu = "003"
                iLibr = Auxiliares.enumTTrans.cobros
                sTipo2 = Auxiliares.enumTTrans.ventas
                nPorcGrav = 100
                nPorcTax = 19
            Case Auxiliares.enumTTrans.notasCredito
                sCondi = String.Format("0300{0}", iCorre)
                sSucu = "003"
                iLibr = Auxiliares.enumTTrans.cobros
                sTipo2 = Auxiliares.enumTTrans.ventas
                ' The literal text NULL is placed unquoted in the statement, so it reaches the
                ' database as an SQL null.
                sNumeroC = "NULL"
                nPorcGrav = 100
                nPorcTax = 19
        End Select

        ' Only sCodSucu and sCodEsta have their quotes doubled. The remaining values are set
        ' inside this method, apart from sNumeroR, which the caller supplies. The decimal rates
        ' are formatted through stNFI.
        SharedServices.ConnectionString = String.Format("INSERT INTO SATRAN (TRAN_TIPO,TRAN_NUME,TRAN_CONT,TRAN_COND,TRAN_RECI,CLIE_CODI,VEND_CODI,ALMA_CODI, " & _
                             "TRAN_FECH,MONE_CODI,TRAN_FECH_ENVI,TRAN_TASA,TRAN_OBSE,TRAN_ESTA,TRAN_PEDI, " & _
                             "TRAN_STOT,TRAN_DESC,TRAN_MONT,TRAN_IMPU,TRAN_FLETE, TASA_GRAV, TRAN_TIPODESCU, SUCU_CODI, CLIE_RIFC, " & _
                             "LISTA_CODI, TRAN_MONICOTI, TRAN_TIPODOCU, TRAN_ACCI, TRAN_PENDIENTE) " & _
                             "VALUES ('{0}','{1}','{2}','{3}',{5},'{4}',{7},3, " & _
                             "cast('now' as date),1,cast('now' as date),1,'Transaccion de cobro',1,'{1}', " & _
                             "0,0,0,0,0,0,{8},'V',{9}, " & _
                             "{10}, 0, '{11}', 'P', 0);", _
                             Replace(sCodSucu, "'", "''"), sTipo2, Replace(sCodEsta, "'", "''"), sCondi, nPorcGrav.stNFI(), nPorcTax.stNFI(), iLibr, iLibr, sSucu, sNumeroC, sNumeroR)
        Return SharedServices.ConnectorPrimary.Transaccion(SharedServices.ConnectionString)
    End Function
    ''' <summary>
    ''' Reads SETT_ULTI_TICK_ID_KSYS from the first SAVITE row of the branch and converts it to
    ''' Integer. A branch with no row makes the indexing throw instead of returning a value.
    ''' </summary>
    Public Shared Function getSETT(ByVal sCodSucu As String) As Integer
        SharedServices.ConnectionString = String.Format("SELECT  SETT_ULTI_TICK_ID_KSYS from SAVITE dd where dd.sucu_codi = '{0}' LIMIT 1 ROWS", Replace(sCodSucu, "'", "''"))
        Return SharedServices.ConnectorPrimary.Tabla(SharedServices.ConnectionString).AsEnumerable()(0)(0)
    End Function
    ''' <summary>
    ''' Deletes SATRAN rows matching the branch and sCodEsta, then every SACFAC and SAITFAC row of
    ''' the branch. All of these statements are sent in one Transaccion call.
    ''' </summary>
    Public Shared Function putEliminarTransacciones(ByVal sCodSucu As String, ByVal sCodEsta As String) As TalteRex.cRespTran
        ' The branch code is escaped once and reused for all three statements.
        Dim sSucuSegura As String = Replace(sCodSucu, "'", "''")
        SharedServices.ConnectionString = String.Format("DELETE FROM SATRAN WHERE TRAN_PEDI = '{1}' AND SUCU_CODI = '{0}' EXECUTE BLOCK RETURNS (VALOR CHAR(40)) AS BEGIN END; DELETE  FROM SACFAC WHERE  SUCU_CODI = '{2}'; DELETE  FROM SAITFAC WHERE  SUCU_CODI = '{3}'; ", sSucuSegura, Replace(sCodEsta, "'", "''"), sSucuSegura, sSucuSegura)

        Return SharedServices.ConnectorPrimary.Transaccion(SharedServices.ConnectionString)

    End Function
End Class
