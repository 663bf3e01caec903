Imports System.Data
Imports TalteRex
Imports CydeTra
Imports App

''' <summary>
''' Database access for client, item and counter data. It reads and saves SACLIE clients, looks up
''' item codes in the inventory groups' additional tables, increments TCONTROL counters, and creates
''' the inventory additional tables with their counter columns.
''' </summary>
Public Class ADpan
    ''' <summary>The inventory group of SAAGRUPOS (next to "CLIE" for clients).</summary>
    Private Const gp_INVE As String = "INVE"
    ''' <summary>The document kinds whose counters getCorrelativos advances: petrol, diesel, credit.</summary>
    Private Class cFP
        Public Const GNC As String = "GNC"
        Public Const GAC As String = "GAC"
        Public Const CRE As String = "CRE"
    End Class

    ''' <summary>
    ''' Returns those codes of lItems found in the additional table of the warehouse ("ALMC") or
    ''' item ("SINV") group; each result carries only CODITEM.
    ''' </summary>
    Public Shared Function getCodigoItemsPan(lItems As List(Of cItemTrans)) As List(Of cItemTrans)
        ' Each code is quoted with inner quotes doubled for the IN list, e.g. O'K becomes 'O''K'.
        Dim lStr As List(Of String) = lItems.Select(Function(o) String.Format("'{0}'", Replace(o.CodItem, "'", "''"))).ToList

        ' TablaAdic gives the number n of the group's TADICIONALn table; a group without one
        ' yields 0 and so the name TADICIONAL0.
        Dim nGrp1 As Short = SpoolerQueries.getSAAGRUPOSAliasGrp("ALMC", gp_INVE).TablaAdic
        Dim nGrp2 As Short = SpoolerQueries.getSAAGRUPOSAliasGrp("SINV", gp_INVE).TablaAdic
        Dim sFiltroWhere As String = String.Format("WHERE C.CODIGO in ({0})",
                                                   String.Join(", ", lStr.ToArray)
                                                  )

        Dim sTablaAdic = String.Format("TADICIONAL{0}", nGrp1)
        Dim sTablaAdic2 = String.Format("TADICIONAL{0}", nGrp2)
        ' UNION merges both lookups and drops duplicates, so a code present in both tables comes
        ' back once.
        ConnectionString = String.Format("SELECT C.CODIGO AS CODITEM FROM {0} C {1} UNION SELECT C.CODIGO AS CODITEM FROM {2} C {3}", sTablaAdic, sFiltroWhere, sTablaAdic2, sFiltroWhere)

        Return ConnectorPrimary.Listas(Of cItemTrans)(ConnectionString)

    End Function

    ''' <summary>
    ''' Increments the TCONTROL counter column chosen by sTipo and returns the NUMEROD of the
    ''' transaction result. GNC maps to FACT_S_V and GAC to FACT_A_V; CRE and any other value leave
    ''' the column name empty.
    ''' </summary>
    Public Shared Function getCorrelativos(sTipo As String) As String
        Dim sCorr As String = ""
        Dim bRes As cRespTran

        Select Case sTipo
            Case cFP.GNC 'gasolina
                sCorr = "FACT_S_V"
            Case cFP.GAC 'gasoil
                sCorr = "FACT_A_V"
            Case cFP.CRE 'credito
                sCorr = ""
        End Select

        ' RETURNING reads the incremented value in the same statement that writes it, rather than
        ' through a separate SELECT.
        ConnectionString = String.Format("UPDATE TCONTROL SET {0}={0}+1 RETURNING {0}", sCorr, sCorr)
        bRes = ConnectorPrimary.Transaccion(ConnectionString)

        Return bRes.NUMEROD

    End Function

    ''' <summary>
    ''' Finds clients whose BUSCAR or BUSCAR1 contains sBuscar, or whose RIF, prefixed with J when
    ''' it is 10 characters long, contains it. For example, RIF 1234567890 matches the search J12.
    ''' </summary>
    Public Shared Function getSACLIEPan(sBuscar As String) As List(Of cClient)

        Dim nTablaAdic As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp("GRUP", "CLIE").TablaAdic

        Dim sJoinGrupo As String = String.Format("TADICIONAL{0}", nTablaAdic)
        Dim sJoinTablaAdic As String = ""
        Dim sJoinSACATComp As String = "LEFT JOIN SACATCOMP A1 on A1.CODIGO=scli.ZONA"

        ' A nonzero TablaAdic counts as True and adds a join to the group's table, aliased by its
        ' own name; with 0 no such join is added.
        If nTablaAdic Then
            sJoinSACATComp = "LEFT JOIN SACATCOMP A1 on A1.CODIGO=scli.ZONA"
            sJoinTablaAdic = String.Format("LEFT JOIN {0} {0} ON scli.CAMPOS_ADICIONALES={0}.CODIGO", sJoinGrupo)
        End If

        Dim sFiltroWhere As String = String.Format("BUSCAR CONTAINING '{0}' OR IIF(CHAR_LENGTH(scli.RIF)=10,SUBSTRING('J' FROM 1 FOR 1)||''||scli.RIF,scli.RIF) CONTAINING '{1}' OR BUSCAR1 CONTAINING '{2}'", sBuscar.Replace("'", "''"), sBuscar.Replace("'", "''"), sBuscar.Replace("'", "''"))

        ' RIF is split into TIPOID and ID. A 10-character RIF gets type J and keeps the whole
        ' value as ID; otherwise the first character is the type, e.g. V12345678 gives V and
        ' 12345678. The address is cut into two 250-character parts, EMAIL falls back to the
        ' sapene value when the client's own is empty or null, and postal codes longer than 6
        ' characters become empty.
        ConnectionString = String.Format("SELECT scli.CODIGO AS CODIGO," &
                            "IIF(CHAR_LENGTH(RIF)=10,'J',substring(scli.RIF from 1 for 1)) AS TIPOID," &
                            "IIF(CHAR_LENGTH(RIF)=10,RIF,substring(scli.RIF from 2 for CHAR_LENGTH(RIF))) AS ID," &
                            "substring(scli.NOMBRE from 1 for 254) AS NOMBREC," &
                            "CAST(SUBSTRING(scli.DIRECCION FROM  1 FOR 250) AS VARCHAR(250)) AS DIRECC1," &
                            "CAST(SUBSTRING(scli.DIRECCION FROM  251 FOR 250) AS VARCHAR(250)) AS DIRECC2," &
                            "A1.NOMBRE AS ESTADOC," &
                            "'' AS CIUDADC," &
                            "'' AS MUNICIPIO," &
                            "scli.TELEFONOS AS TELEF," &
                            "CAST(IIF(CHAR_LENGTH(SUBSTRING(scli.EMAIL FROM 1 FOR 50))>0,SUBSTRING(scli.EMAIL FROM 1 FOR 50),SUBSTRING(slcta.EMAIL FROM 1 FOR 50)) AS VARCHAR(50)) AS EMAIL," &
                            "IIF(CHAR_LENGTH(scli.CODIGO_POSTAL)>6,'',scli.CODIGO_POSTAL) AS CODIGO_POSTAL," &
                            "0 AS ESMONEDA" &
                            " FROM SACLIE scli" &
                            " {0}" &
                            " {1}" &
                            " LEFT JOIN (SELECT ccliente AS CODIGO, EMAIL FROM sccte LEFT JOIN scveend ON scveend.CVEND=sccte.CVEND AND scveend.INACTIVO=0 WHERE ccontable='1~1~3~01' ROWS 1) scctecli ON scctecli.CODIGO=scli.CODIGO" &
                            " LEFT JOIN sapene slcta ON scli.CODIGO=slcta.CCODIGO" &
                            " WHERE {2}", sJoinSACATComp, sJoinTablaAdic, sFiltroWhere)

        Return ConnectorPrimary.Listas(Of cClient)(ConnectionString)

    End Function
    ''' <summary>
    ''' Saves the client through the FGUARDA_SACLIE procedure and returns that result. Afterwards,
    ''' when the clients group has an additional table, it sets the client's CAMPOS_ADICIONALES to
    ''' the codigo of the row whose EMAILFEL equals oClie.EmailFEL.
    ''' </summary>
    Public Shared Function putSACLIEPan(oClie As cClient) As cRespTran


        ConnectionString = String.Format("SELECT * FROM FGUARDA_SACLIE('{0}', '{1}', '{2}','{3}', '{4}', '{5}', '{6}', '{7}','{8}','{9}','{10}', {11}, '{12}') AS (NUMEROD INTEGER)", oClie.TipoCli, Replace(oClie.ID3, "'", "''"), oClie.TipoID3, Replace(oClie.Direc1, "'", "''"), Replace(oClie.Direc2, "'", "''"), oClie.EstadoCod, oClie.CiudadCod, oClie.MunicipioCod, Replace(oClie.Telef, "'", "''"), Replace(oClie.Email, "'", "''"), Replace(oClie.ZipCode, "'", "''"), oClie.EsMoneda, Replace(oClie.CodClie, "'", "''"))
        Dim oResGuarda As cRespTran = ConnectorPrimary.Transaccion(ConnectionString)

        Dim nTablaAdic As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp("GRUP", "CLIE").TablaAdic
        Dim sJoinGrupo As String = String.Format("TADICIONAL{0}", nTablaAdic)

        If nTablaAdic Then
            ConnectionString = String.Format("UPDATE SACLIE ar SET ar.CAMPOS_ADICIONALES = (SELECT codigo FROM {0} where {0}.EMAILFEL = '{2}')" &
                " WHERE ar.CODIGO='{1}'" &
                " AND NOT EXISTS (SELECT ad.REFERENCIAA FROM {0} ad, SACLIE ar" &
                " WHERE ad.EMAILFEL='{2}')", sJoinGrupo, Replace(oClie.CodClie, "'", "''"), Replace(oClie.EmailFEL, "'", "''"))
            ' The outcome of this second statement is discarded; the caller sees only the
            ' FGUARDA_SACLIE result.
            ConnectorPrimary.Transaccion(ConnectionString)
        End If


        Return oResGuarda

    End Function

    ''' <summary>
    ''' Creates the warehouse table first and then the item table. It always returns 1, whatever
    ''' either step did.
    ''' </summary>
    Public Shared Function crearTablasAdicionalPan()

        crearTablaAdicionalCorrelativoAlmc()

        crearTablaAdicionalCorrelativoSinv()

        Return 1

    End Function

    ''' <summary>
    ''' For the warehouse group ("ALMC"), a table is created only when none exists. The next
    ''' TADICIONALn is registered in the TABLAS1 row TABLA='A' and receives six text/integer column
    ''' pairs, covering FAC, NCR and RET for both S and A.
    ''' </summary>
    Private Shared Function crearTablaAdicionalCorrelativoAlmc()

        Dim oGrp As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp("ALMC", gp_INVE)

        If oGrp.TablaAdic = 0 And Not oGrp.TablaAdicExiste Then
            'creo tabla adic al grupo
            Dim nTablaAdic As Integer = oGrp.TablaAdicUlt + 1
            Dim sNombreTablaAdic As String = String.Format("TADICIONAL{0}", nTablaAdic)
            ConnectionString = String.Format("UPDATE TABLAS1 SET NOMBRETABLA{0} = '{1}' WHERE TABLA='A'", nTablaAdic, sNombreTablaAdic)
            Dim bRes As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)

            ConnectionString = String.Format("ALTER TABLE TADICIONAL{0}" &
                                " ADD ADC1FAC_S Varchar(50)," &
                                " ADD ADC2FAC_S Integer," &
                                " ADD ADC1NCR_S Varchar(50)," &
                                " ADD ADC2NCR_S Integer," &
                                " ADD ADC1FAC_A Varchar(50)," &
                                " ADD ADC2FAC_A Integer," &
                                " ADD ADC1NCR_A Varchar(50)," &
                                " ADD ADC2NCR_A Integer," &
                                " ADD ADC1RET_A Varchar(50)," &
                                " ADD ADC2RET_A Integer," &
                                " ADD ADC1RET_S Varchar(50)," &
                                " ADD ADC2RET_S Integer",
                                nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic)
            bRes = ConnectorPrimary.Ejecutar(ConnectionString)
        Else
            ' An existing table is left unchanged, and the user is shown a message instead.
            If oGrp.TablaAdicExiste Then
                'la tabla ya esta, pero no el campo
                'debo añadir campo de tabla de grupo
                Dim nTablaAdic As Integer = oGrp.TablaAdicUlt + 1
                Dim sNombreTablaAdic As String = String.Format("TADICIONAL{0}", nTablaAdic)
                MsgBox(String.Format("La tabla Adicional de Almacen {0} debe tener 4 campos tipo STRING + 4 campos numericos,  Vigentes, Disponibles para modificacion", sNombreTablaAdic), MsgBoxStyle.Exclamation, ProgramInfo.sNombre)
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' For the item group ("SINV"), the new table is registered in the TABLAS1 row TABLA='Q'. It
    ''' receives seven text columns: six for FAC, NCR and RET of S and A, plus the one-character
    ''' ADC1_VTA2PORC.
    ''' </summary>
    Private Shared Function crearTablaAdicionalCorrelativoSinv()

        Dim oGrp As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp("SINV", gp_INVE)

        If oGrp.TablaAdic = 0 And Not oGrp.TablaAdicExiste Then
            'creo tabla adic al grupo
            Dim nTablaAdic As Integer = oGrp.TablaAdicUlt + 1
            Dim sNombreTablaAdic As String = String.Format("TADICIONAL{0}", nTablaAdic)
            ConnectionString = String.Format("UPDATE TABLAS1 SET NOMBRETABLA{0} = '{1}' WHERE TABLA='Q'", nTablaAdic, sNombreTablaAdic)
            Dim bRes As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)

            ConnectionString = String.Format("ALTER TABLE TADICIONAL{0}" &
                                " ADD ADC1FAC_S Varchar(50)," &
                                " ADD ADC1NCR_S Varchar(50)," &
                                " ADD ADC1FAC_A Varchar(50)," &
                                " ADD ADC1NCR_A Varchar(50)," &
                                " ADD ADC1_VTA2PORC Varchar(1)," &
                                " ADD ADC1RET_A Varchar(50)," &
                                " ADD ADC1RET_S Varchar(50)",
                                nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic)
            bRes = ConnectorPrimary.Ejecutar(ConnectionString)
        Else
            ' As with the warehouse table, an existing table only triggers a message.
            If oGrp.TablaAdicExiste Then
                'la tabla ya esta, pero no el campo
                'debo añadir campo de tabla de grupo
                Dim nTablaAdic As Integer = oGrp.TablaAdicUlt + 1
                Dim sNombreTablaAdic As String = String.Format("TADICIONAL{0}", nTablaAdic)
                MsgBox(String.Format("La tabla Adicional de Items {0} debe tener 4 campos tipo STRING,  Vigentes, Disponibles para modificacion", sNombreTablaAdic), MsgBoxStyle.Exclamation, ProgramInfo.sNombre)
            End If
        End If

        Return 0

    End Function

End Class
