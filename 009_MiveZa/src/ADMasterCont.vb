' Reads sales-document headers and lines from a Firebird database and reshapes them into cTransERP
' objects. getEncabezados takes either one document number or the last numbers already handled per
' document type (from SpoolerQueries.getUltimoONumeroRD) and passes them to getTransacciones,
' which builds one query over DF_VENTA. ObtenerDatos then loads a transaction's items through
' getItems, converts it with MCToTrans and, for NCE/NCF documents, fills the reference through
' getREF. Every query goes through getDataTable, which opens a new connection from the three
' credentials in cConfig. Each query method overwrites the shared gsFwNumeroReal with its SQL text
' just before running it.
Imports FirebirdSql.Data.FirebirdClient
Imports TalteRex.SerializadorXML

Imports CydeTra
Imports Newtonsoft.Json
Imports System.Text
Imports TalteRex.Extensiones
Imports CydeTra.Extensiones.Extensiones
Imports MiveZa.StringResources

Public Class ADMasterCont
    ''' <summary>
    ''' Set to False on the failure paths of getDataTable and getEncabezados.
    ''' </summary>
    Private Shared gbSinConex As Boolean
    ''' <summary>
    ''' Holds the SQL text of the most recent query, which is also what the audit log records.
    ''' </summary>
    Private Shared gsFwNumeroReal As String
    'Metodos estandar a todos los Master..

    Private Shared Function getDataTable(sSql As String, sTabla As String, oCnf As cConfig) As DataTable
        Return getDataTable(sSql, sTabla, oCnf, Nothing)
    End Function

    Private Shared Function getDataTable(sSql As String, sTabla As String, oCnf As cConfig, aParams As Dictionary(Of String, Object)) As DataTable
        Dim lCredenciales = oCnf.oOtraFuenteDatos.Credenciales
        Dim cncDF = getStringConection(lCredenciales)
        Dim dt As New DataTable

        If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.WriteTextFile(String.Format("Ejecutando getDataTable({0}() Seguimiento ({1})", oCnf.oOtraFuenteDatos.FuenteDatos, sTabla), sSql)

        Try
            ' The nested Using blocks dispose the adapter, command and connection even when Fill
            ' throws.
            Using cn As New FbConnection(cncDF)
                cn.Open()
                Using cmd As New FbCommand(sSql, cn)
                    If aParams IsNot Nothing Then
                        For Each kv In aParams
                            cmd.Parameters.AddWithValue(kv.Key, kv.Value)
                        Next
                    End If
                    Using da As New FbDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            gbSinConex = False
            ' The format uses only placeholder {1}, so the logged title carries the current time
            ' as yyyyMMdd_HHmmss and not the data source name.
            App.SharedServices.TextLogger.WriteTextFile(String.Format("Error getDataTable ERP Intente mas Tarde {1:yyyyMMdd_HHmmss}", oCnf.oOtraFuenteDatos.FuenteDatos, Now), sSql)
            Dim dr As DialogResult = MessageBox.Show("Error getDataTable : " & ex.Message)
            ' Replacing dt drops any rows filled before the error, so callers always get a
            ' column-less table on failure.
            dt = New DataTable
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Expects at least three entries: index 0 is the user, 1 the password and 2 the database; a
    ''' shorter list throws ArgumentOutOfRangeException. Host, port 3051 and the 15-second pooled
    ''' connection lifetime are fixed here.
    ''' </summary>
    Private Shared Function getStringConection(cred As List(Of String)) As String
        Return String.Format("User={0};Password={1};Database={2};DataSource=localhost;Port=3051;Dialect=3;Charset=UTF8;Role=;Connection lifetime=15", cred(0), cred(1), cred(2))
    End Function

    ''' <summary>
    ''' With an empty oTran.Numero it fetches only documents newer than the last numbers already
    ''' processed per type; otherwise it fetches the document with that number. Any exception is
    ''' logged and turned into an empty list.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As cConfig, oTran As cTransaccion) As List(Of cTransERP)

        Dim sWhere = ""

        Try

            Dim lTrsERPRD = New List(Of cTransERP)

            If oTran.Numero.Length = 0 Then
                ' The Select has only Case Else, so every data source uses the same lookup.
                Select Case oConfig.oOtraFuenteDatos.FuenteDatos
                    Case Else
                        lTrsERPRD = SpoolerQueries.getUltimoONumeroRD(oConfig)
                End Select
            Else
                sWhere = oTran.Numero
            End If

            If lTrsERPRD.Count >= 0 Or sWhere.Length > 0 Then
                Dim lEncabezados = getTransacciones(sWhere, lTrsERPRD, oConfig)
                Return lEncabezados
            Else
                gbSinConex = False
                MsgBox("Error Consultando Encabezados Facturas . Ver Log", MsgBoxStyle.OkOnly, "Conexion")
                Return New List(Of cTransERP)
            End If
        Catch ex As Exception
            App.SharedServices.TextLogger.TXTLogJson(String.Format("Error Consultando Encabezados Facturas : {0}{0}{1} ", ex.Message, ex.StackTrace))
            Return New List(Of cTransERP)
        End Try


    End Function

    ''' <summary>
    ''' Maps the document type to a table name; any type not listed, including "Factura", uses "s".
    ''' The Long argument is formatted straight into the SQL, for example "Devolucion" and 42 give
    ''' "... FROM sReserva im inner join sReserva s ... where im.numerounicoi=42 ROWS 1". ROWS 1
    ''' makes Firebird return at most one row, which toLista maps to cItemTrans.
    ''' </summary>
    Public Shared Function getItems(sTipo As String, iNroUnico As Long, oConfig As cConfig) As List(Of cItemTrans)

        Dim sPrefijo = "s"
        Select Case sTipo
            Case "Nota Entrega"
                sPrefijo = "sOrden"
            Case "Devolucion"
                sPrefijo = "sReserva"
            Case "Cotizacion"
                sPrefijo = "sOrden"
            Case "FAVE"
                sPrefijo = "sReserva"
            Case "Orden de Servicio"
                sPrefijo = "sOrden"
            Case "Exportacion"
                sPrefijo = "sReserva"
        End Select

        gsFwNumeroReal = String.Format("SELECT s.numeroD FROM {0} im inner join {0} s on im.numerounicoi = s.numerounico where im.numerounicoi={1} ROWS 1", sPrefijo, iNroUnico)

        If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.WriteTextFile(String.Format("Consulta Facturas {0}", oConfig.oOtraFuenteDatos.FuenteDatos), gsFwNumeroReal)

        Return getDataTable(gsFwNumeroReal, "getItems", oConfig).toLista(Of cItemTrans)()


    End Function

    ''' <summary>
    ''' Picks "odevolu" for returns and "factura" for every other type as the qualifier in the
    ''' query. Returns the first row as cTransERP, or Nothing when the query returns no rows or
    ''' fails, because the failure table is empty; the log label "getItems" is reused here.
    ''' </summary>
    Public Shared Function getREF(sTipo As String, iNroUnico As Long, oConfig As cConfig) As cTransERP

        Dim sPrefijo = "factura"

        Select Case sTipo
            Case "Devolucion"
                sPrefijo = "odevolu"
        End Select

        gsFwNumeroReal = String.Format("SELECT {0}.iD FROM {0}.DF_VENTA where {0}.numerodoc={1} ", sPrefijo, iNroUnico)

        If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.WriteTextFile(String.Format("getREF ({0})", oConfig.oOtraFuenteDatos.FuenteDatos), gsFwNumeroReal)

        Return getDataTable(gsFwNumeroReal, "getItems", oConfig).toLista(Of cTransERP)().FirstOrDefault()

    End Function

    ''' <summary>
    ''' Loads every column of each named table into one DataSet, serializes it to JSON with
    ''' Json.NET, then encodes the UTF-8 bytes as Base64. Returns Nothing if serialization throws;
    ''' with no table names it encodes an empty DataSet.
    ''' </summary>
    Public Shared Function getTablas(oConfig As cConfig, ParamArray aTablas() As String) As String

        Dim ds As New DataSet("ListaTablas")

        For Each sTbl As String In aTablas

            ' Table names go directly into the SQL text, so each entry must be a bare table
            ' identifier.
            gsFwNumeroReal = String.Format("SELECT * FROM {0}", sTbl)
            Dim dt As DataTable = getDataTable(gsFwNumeroReal, sTbl, oConfig)

            ' A failed table ends the loop, so later tables are skipped, but those already loaded
            ' are still returned.
            If dt.Columns.Count = 0 Then Exit For

            dt.TableName = sTbl
            ds.Tables.Add(dt)

        Next

        Try

            Dim jsonString As String = JsonConvert.SerializeObject(ds)

            Dim plainTextBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonString)
            Dim base64 = System.Convert.ToBase64String(plainTextBytes)

            Return base64

        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    Public Shared Function getTransacciones(sNumero As String, lTrsERPRD As List(Of CydeTra.cTransERP), oConfig As cConfig) As List(Of CydeTra.cTransERP)
        Dim inCondit = ""
        Dim sFactura = "", sNotaEntre = "", sDevolucion = "", sCotiza = "", sFave = "", sOrden = "", sExportacion = ""
        Dim aParams As New Dictionary(Of String, Object)
        If sNumero.Length > 0 Then
            inCondit = "and im.numerounicoi = @NumeroUnico"
            aParams("@NumeroUnico") = sNumero
        Else
            sFactura = ""
            sNotaEntre = ""
            sDevolucion = ""
            sCotiza = ""
            sFave = ""
            sOrden = ""
            sExportacion = ""
            ' If the list holds two entries of one type, the later one overwrites the parameter
            ' and the filter wins.
            For Each oTrans In lTrsERPRD
                Select Case oTrans.TipoFac
                    Case "Factura"
                        sFactura = "and im.NumeroD > @NumFactura"
                        aParams("@NumFactura") = Convert.ToString(oTrans.NumeroD)
                    Case "Nota Entrega"
                        sNotaEntre = "and im.NumeroD > @NumNotaEntre"
                        aParams("@NumNotaEntre") = Convert.ToString(oTrans.NumeroD)
                    Case "Devolucion"
                        sDevolucion = "and im.NumeroD > @NumDevolucion"
                        aParams("@NumDevolucion") = Convert.ToString(oTrans.NumeroD)
                    Case "Cotizacion"
                        sCotiza = "and im.NumeroD > @NumCotiza"
                        aParams("@NumCotiza") = Convert.ToString(oTrans.NumeroD)
                    Case "FAVE"
                        sFave = "and im.NumeroD > @NumFave"
                        aParams("@NumFave") = Convert.ToString(oTrans.NumeroD)
                    Case "Orden de Servicio"
                        sOrden = "and im.NumeroD > @NumOrden"
                        aParams("@NumOrden") = Convert.ToString(oTrans.NumeroD)
                    Case "Exportacion"
                        sExportacion = "and im.NumeroD > @NumExportacion"
                        aParams("@NumExportacion") = Convert.ToString(oTrans.NumeroD)
                End Select
            Next
        End If

        ' Placeholders come in pairs per type: even index is the "newer than" filter, odd index is
        ' inCondit. "first 7" with "order by iD3" returns at most seven rows, lowest iD3 first.
        ' coalesce turns NULL amounts into 0 and the first two notes into empty text before
        ' mapping.
        gsFwNumeroReal = String.Format("SELECT first 7 im.iD3, im.ID3Fac, im.NumeroD, im.NumeroD NumeroRel, " & _
                                   "im.NumeroR, im.FechaE, im.Descrip, im.CodClie, coalesce(im.Monto,0) Monto, coalesce(im.MontoItems,0) MontoItems , " & _
                                   "coalesce(im.MontoImp,0) MontoImp, im.MtoTotal, coalesce(im.Descuentos,0) Descuentos, coalesce(im.TGravable,0) TGravable, " & _
                                   "coalesce(im.TExento,0) TExento, coalesce(im.Incluido1,0) Incluido1, coalesce(im.Incluido2,0) Incluido2, coalesce(im.Incluido3,0) Incluido3, " & _
                                   "im.Contado, coalesce(im.CancelE,0) CancelE, im.Credito, coalesce(im.Nota001,'') Nota001, coalesce(im.Nota002,'') Nota002, " & _
                                   "im.Nota003, im.Nota004, im.Nota005, im.Nota006, im.Nota007, im.Nota008, im.Nota009, im.Nota010, im.Direc1, im.CodUsua " & _
                                   ", im.Monto as MontoOri, im.CodVend, im.Retencion, im.Retencion1, im.Retencion2, im.Factor, im.NroLote, im.Moneda " & _
                                   "FROM DF_VENTA im where (im.TipoFac='Factura' {0}{1}) or (im.TipoFac='Nota Entrega' {2}{3}) or " & _
                                   "(im.TipoFac='Devolucion' {4}{5}) or (im.TipoFac='Cotizacion' {6}{7}) or (im.TipoFac='FAVE' {8}{9}) or " & _
                                   "(im.TipoFac='Orden de Servicio' {10}{11}) or (im.TipoFac='Exportacion' {12}{13}) " & _
                                   "order by iD3", sFactura, inCondit, sNotaEntre, inCondit, sDevolucion, inCondit, sCotiza, inCondit, sFave, inCondit, sOrden, inCondit, sExportacion, inCondit)

        If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.WriteTextFile(String.Format("Consulta Encabezados {0}", oConfig.oOtraFuenteDatos.FuenteDatos), gsFwNumeroReal)

        Dim lEncabezados =
                getDataTable(gsFwNumeroReal, "lEncabezados", oConfig, aParams).toLista(Of cTransERP)()

        Return lEncabezados

    End Function

    ''' <summary>
    ''' Items must be loaded into oTR before MCToTrans, since MCToTrans builds its lines from
    ''' oTR.lItemsTrans. For NCE/NCF numbers, the reference created by MCToTrans then gets the date
    ''' and number of the row getREF finds.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        ' Toma la Trasacción y le agrega los datos Extra como el cliente los items y par Ncs ahora tambien las referencias
        Dim oTR = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig

        oTR.lItemsTrans = getItems(oTR.Tipo, oTR.NroUnico, oConfig)

        Dim oTrans = MCToTrans(oTR)

        ' Left returns the whole string when NumeroD is shorter than three characters, so such
        ' numbers match neither case.
        Dim sPrefBase = Left(oTR.NumeroD, 3)
        Select Case sPrefBase
            Case "NCE", "NCF"
                Dim oTRef = getREF(oTR.Tipo, oTR.NroUnico, oConfig)
                ' MCToTrans has already created oReferencia for the same NCE/NCF prefixes. With no
                ' matching referenced row it keeps the reference MCToTrans made.
                If oTRef IsNot Nothing Then
                    oTrans.oReferencia.Fecha = oTRef.FechaE
                    oTrans.oReferencia.NumeroD = oTRef.NumeroD
                End If

        End Select

        Return oTrans

    End Function

    ''' <summary>
    ''' Copies header fields into a new cTransERP, sets the rest to fixed values ("CodSucu",
    ''' "AuditoMC", empty notes), and rebuilds each item with prices scaled by Factor. Items taxed
    ''' at 18 or 16 also produce a cTax row; header TGravable and MontoImp are summed from those
    ''' rows. NCE/NCF numbers get an empty reference for ObtenerDatos to fill.
    ''' </summary>
    Public Shared Function MCToTrans(oTR As cTransERP) As cTransERP
        Dim sTipoTrans = oTR.Tipo, sNumeroD = oTR.NumeroD

        Dim oTranTF = New cTransERP With {.ONumero = oTR.NroUnico, .CodSucu = "CodSucu", .TipoFac = sTipoTrans, _
                                          .NumeroD = sNumeroD, .FechaE = oTR.FechaE, _
                                          .ID3 = oTR.ID3, .Descrip = oTR.Descrip, .Direc1 = "", _
                                          .Telef = "", .NroCtrol = "", .NumeroR = "", .Monto = oTR.Monto, _
                                          .MontoItems = 0, .MontoItemsOri = 0, .Descuentos = 0, .TGravable = 0, .TExento = 0, _
                                          .MontoImp = 0, .RetenIVA = 0, .Fletes = 0, .MtoTotal = oTR.MtoTotal, .CodClie = oTR.CodClie, _
                                          .CodUsua = "", .CodVend = "", .CancelE = 0, .Contado = 0, .Credito = 0, .CodEsta = "AuditoMC", _
                                          .Notas1 = "", .Notas2 = "", .Notas3 = "", .Notas4 = "", .Notas5 = "", .Notas6 = "", .Notas7 = "", .Notas8 = "", .Notas9 = "", .Notas10 = "",
                                            .Factor = oTR.Factor, .Moneda = oTR.Moneda}

        ' Itemes de la transaccion
        Dim lItems = New List(Of cItemTrans)
        Dim lItemsT = New List(Of cTax)
        Dim lItemsG = New List(Of cTax)
        Dim iLinea As Integer
        Dim oTax As cItemTrans, oItemT As cTax

        For Each oTranI As cItemTrans In oTR.lItemsTrans
            iLinea += 1
            Dim sDescrip = oTranI.Descrip1

            oTax = New cItemTrans
            With oTax
                ' The description is split with a chunk length of 40, and lGetValue reads up to
                ' the first ten chunks into Descrip1..Descrip10.
                Dim laLinesDescrip = sDescrip.SplitXChar(40).ToList()
                Dim iGravable = 1
                Dim iTipoI = 0
                ' The "Por" value decides taxation: "18" or "16" with MtoTax above zero, or "0"
                ' alone, clears EsExento and sets TipoIVA to that rate; anything else stays exempt
                ' with TipoIVA 0. Assigning sPor to the Integer relies on implicit string
                ' conversion.
                Dim sPor = oTranI.getValueInfoAdd("Por")
                Select Case sPor
                    Case "18", "16", "0"
                        If oTranI.MtoTax > 0 Or sPor = "0" Then    ' Es gravable
                            iTipoI = sPor
                            iGravable = 0
                        End If
                End Select
                .TipoFac = sTipoTrans
                .Numerod = sNumeroD
                .CodItem = oTranI.CodItem
                .Descrip1 = laLinesDescrip.lGetValue(0)
                .Descrip2 = laLinesDescrip.lGetValue(1)
                .Descrip3 = laLinesDescrip.lGetValue(2)
                .Descrip4 = laLinesDescrip.lGetValue(3)
                .Descrip5 = laLinesDescrip.lGetValue(4)
                .Descrip6 = laLinesDescrip.lGetValue(5)
                .Descrip7 = laLinesDescrip.lGetValue(6)
                .Descrip8 = laLinesDescrip.lGetValue(7)
                .Descrip9 = laLinesDescrip.lGetValue(8)
                .Descrip10 = laLinesDescrip.lGetValue(9)
                .Cantidad = oTranI.Cantidad
                ' Example: Precio 10, Descuento 2, Factor 3 give Precio 30, Descuento 6 and PriceO
                ' (10+2)*3 = 36.
                .Precio = oTranI.Precio * oTR.Factor
                .Descuento = oTranI.Descuento * oTR.Factor
                .PriceO = (oTranI.Precio + oTranI.Descuento) * oTR.Factor
                .NroLinea = iLinea
                .EsExento = iGravable
                .TipoIVA = iTipoI
            End With

            lItems.Add(oTax)

            ' Only rates 18 and 16 pass the check below, since "0" sets TipoIVA to 0.
            Dim iPorIva = oTax.TipoIVA

            ' Graba Impuesto..
            If iPorIva > 0 Then
                ' Example: Precio 10, Cantidad 2, Factor 3 and item MtoTax 3.6 give base 60 and
                ' tax amount 10.8. On the cTax row MtoTax holds the rate (18 or 16), while Monto
                ' holds the amount.
                Dim cMtoG = oTranI.Precio * oTranI.Cantidad * oTR.Factor
                Dim nMtoIG = oTranI.MtoTax * oTR.Factor
                Dim cPorIG = 0
                Select Case iPorIva
                    Case "18" : cPorIG = 18
                    Case "16" : cPorIG = 16
                End Select
                oItemT = New cTax
                With oItemT
                    .CodSucu = "CodSucu" : .TipoFac = sTipoTrans : .NumeroD = sNumeroD : .NroLinea = iLinea : .CodItem = oTranI.CodItem
                    .CodTaxs = "" : .Monto = nMtoIG : .MtoTax = cPorIG : .TGravable = cMtoG : .EsReten = 0 : .TipoIVA = iPorIva
                    .EsPorct = 1

                End With
                ' The item line carries the same base, rate and amount as its tax row.
                oTax.TGravable = cMtoG
                oTax.MtoTax = cPorIG
                oTax.MontoImp = nMtoIG

                lItemsG.Add(oItemT)

            End If

        Next

        oTranTF.lItemsTrans = lItems
        oTranTF.lItemsTax = lItemsG

        ' Cliente
        Dim oCli As New cClient
        Dim sEmail = oTR.getValueInfoAdd("Email")

        With oCli
            .CodClie = oTR.CodClie : .Descrip = oTR.Descrip : .ID3 = oTR.ID3 : .TipoID3 = 0 : .TipoCli = 0 : .DescripExt = ""
            .Direc1 = oTR.Direc1 : .Direc2 = "" : .Direc3 = "" : .Email = sEmail : .ZipCode = "" : .Telef = oTR.Telef : .Fax = ""
        End With

        oTranTF.oClient = oCli

        ' Totals come only from tax rows, so exempt and zero-rate items add nothing to TGravable
        ' or MontoImp, while Monto and MtoTotal keep the source header values.
        oTranTF.TGravable = oTranTF.lItemsTax.Sum(Function(x) x.TGravable)
        oTranTF.MontoImp = oTranTF.lItemsTax.Sum(Function(x) x.Monto)

        Dim sPrefBase = Left(oTranTF.NumeroD, 3)
        Select Case sPrefBase
            Case "NCE", "NCF"

                ' Placeholder reference with empty number; ObtenerDatos overwrites its date and
                ' number when getREF finds a row.
                Dim oTRef As New cReferencia With {.HaciendaRespuesta = "", .NumeroD = ""}
                oTranTF.oReferencia = oTRef
        End Select


        Return oTranTF
    End Function

End Class
