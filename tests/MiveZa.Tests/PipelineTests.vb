Imports System.IO
Imports App
Imports CydeTra
Imports Xunit

''' <summary>
''' A pending document in the SQLite ERP file (stubs/ErpDatabase) goes through the spooler's pipeline as the timer pass
''' runs it (ADHibrid.getHDoc, then the steps of FiscalGlobals.ProcessTransaction, which FrmPpal reaches only once EstadoSpooler's
''' licence check let the spooler start: the tests begin behind it) to a simulated printer or an e-invoice stand-in,
''' and the result is saved back (SAFACT, the audit stores).
''' The program's country codes and the printer's ready state are hidden strings: the tests use the program's own names
''' for them (EmbeddedStrings ids, placeholders here), never a value.
''' </summary>
Public Class PipelineTests
    Private Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "mivezapipe-" & Guid.NewGuid().ToString("N"))

    ''' <summary>A working folder with the ERP file (schema + one pending invoice 100 of country sPais) and a fresh simulated printer.</summary>
    Public Sub New()
        Directory.CreateDirectory(_dir)
        Environment.CurrentDirectory = _dir
        Environment.SetEnvironmentVariable("FPSIM_DIR", Path.Combine(_dir, "fpsim"))
        Directory.CreateDirectory(Path.Combine(_dir, "fpsim"))
        ' No station filter (set when a saved config is loaded, e.g. by a screen test before this one).
        FiscalGlobals.StationCodesSql = Nothing
        File.WriteAllText(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL), "[oledb]" & vbCrLf & "Provider=SQLite;Data Source=erp.db;Initial Catalog=ERP" & vbCrLf)
        SharedServices.ConnectionParameters = SharedServices.ConnectorPrimary.Conexion(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL))
        Assert.True(Sql(File.ReadAllText(Path.Combine(Repo, "stubs", "ErpDatabase", "erp_schema.sql"))))
    End Sub

    Private Shared Function Sql(s As String) As Boolean
        Return SharedServices.ConnectorPrimary.Ejecutar(s) >= 0
    End Function

    Private Shared Function Value(s As String) As Object
        Return SharedServices.ConnectorPrimary.Tabla(s).Rows(0)(0)
    End Function

    Private Shared Sub PendingInvoice(sPais As String, Optional sTipo As String = "FA", Optional sNumero As String = "100")
        Assert.True(Sql(("INSERT INTO SACONF (CodSucu, Descrip, idVersion, idFiscal, Observa) VALUES ('00001', 'EMPRESA', 70000, 'J000000001', '01');
            INSERT INTO int_usuaempr VALUES ('00001', 'FA', '01');
            INSERT INTO int_cliemae (CodClie, Descrip, DescripExt, ID3, TipoID, TipoID3, TipoCli, Direc1, Email) VALUES ('C1', 'CLIENTE', '', 'V12345678', 0, 0, 0, 'CARACAS', 'c@example.test');
            INSERT INTO ITEMFAC (CodSucu, TipoFac, NumeroD, NroLinea, CodItem, Descrip1, GRAVADO, Cantidad, Precio, PriceO, Descuento, TotalItem, MtoTax, TipoIVA, EsServ, Unidad)
              VALUES ('00001', 'FA', '100', 1, 'P1', 'PRODUCTO', 1, 2, 25, 25, 0, 50, 0, 0, 0, 'UND');
            INSERT INTO FACAVT (FCAVT_CODS, FCAV_TIPOC, FCAVTA_CODI, FCAVTA_NUME, FCAVT_DESC, FCAVT_MONT, FCAVT_INST, FCAVT_FCTC, FCAVT_FCMX) VALUES ('00001', 'FA', 'EFECTIVO', '100', 'EFECTIVO', 50, 0, 0, 0);
            INSERT INTO SAFACT (NroUnico, CodSucu, TipoFac, CodTUsua, NumeroD, FechaE, CodClie, ID3, Descrip, Direc1, REFERE, ORDENL, Monto, MontoItems, MontoOri, MontoItemsOri,
              MtoTotal, TExento, MontoImp, CancelE, Contado, NroCtrol, HaciendaRespuesta, ProveedorRespuesta, Notas10)
              VALUES (1, '00001', 'FA', 'FA', '100', date('now'), 'C1', 'V12345678', 'CLIENTE', 'CARACAS', '" & sPais & "', '', 50, 50, 50, 50, 50, 50, 0, 50, 50, '', '', '', '');").Replace("'FA'", $"'{sTipo}'").Replace("'100'", $"'{sNumero}'")))
    End Sub

    Private Shared Function Config(sPais As String, sFabricante As String) As cConfig
        Return New cConfig With {.CodPais = sPais, .CodFabricante = sFabricante, .CodSucu = "00001", .CodEsta = New List(Of String) From {"001"},
            .Puerto = "COM1", .NoVerificarEjecucionApp = True, .NoNotificarError = True, .LImp = New List(Of cImprimir)}
    End Function

    ''' <summary>
    ''' The timer pass over the pending documents, through the steps of FiscalGlobals.ProcessTransaction: data load,
    ''' the country's dispatch, the audit record and the write-back. ProcessTransaction itself can't run here: its
    ''' first line sets the thread culture from a hidden string (id 333710, a placeholder that is no culture name).
    ''' </summary>
    Private Shared Function TimerPass(oConfig As cConfig, dispatch As Func(Of cCydeTra, cRespProv)) As List(Of cCydeTra)
        Dim lSent As New List(Of cCydeTra)
        For Each oTransERP As cTransERP In ADHibrid.getHDoc(oConfig, New cTransaccion)
            Dim oTF As cCydeTra = FiscalTransactionHelpers.RefreshFiscalData(New cCydeTra With {.oConfig = oConfig, .oTransERP = oTransERP})
            oTF.oRespProv = dispatch(oTF)
            ADHibrid.putTotalApp_IFTrans(oTF)
            If Not oTF.oRespProv.EsError Then SpoolerQueries.putNroTransaccion(oTF)
            lSent.Add(oTF)
        Next
        Return lSent
    End Function

    ''' <summary>
    ''' Per country branch with a printer maker code: the pending invoice, whose line is taxed at the general rate, is
    ''' loaded with its document's and line's tax rows (SATAXVTA, SATAXITF) and printed on the maker's simulated printer
    ''' (the driver's commands reach the journal, the line under the driver's general-rate code: the hidden string
    ''' idGravado, or the PA driver's visible text), the printer's numbers are written back to SAFACT and the
    ''' transaction is recorded in the ERP's audit table.
    ''' </summary>
    <Theory>
    <InlineData(109803, "TF", "Tfhka.VE", 313525)>
    <InlineData(61951, "TP", "Tfhka.DO", 313530)>
    <InlineData(74762, "TU", "Tfhka.PA", 0)>
    Public Sub PendingInvoicePrintsOnTheCountrysPrinterAndTheResultIsSavedBack(idPais As Integer, sFabricante As String, sDevice As String, idGravado As Integer)
        Dim sPais As String = EmbeddedStrings.ReadString(idPais)
        PendingInvoice(sPais)
        ' Its line is taxed at the general rate (TipoIVA 1, 16 %): the document's and the line's tax rows.
        Assert.True(Sql("UPDATE ITEMFAC SET GRAVADO = 0, MtoTax = 16, TipoIVA = 1;
            UPDATE SAFACT SET TExento = 0, TGravable = 50, MontoImp = 8, MtoTotal = 58, CancelE = 58, Contado = 58; UPDATE FACAVT SET FCAVT_MONT = 58;
            INSERT INTO SATAXVTA VALUES ('00001', 'FA', '100', 'IVA', 'IVA 16%', 16, 50, 8, 1);
            INSERT INTO SATAXITF VALUES ('00001', 'FA', '100', 'IVA', 'IVA 16%', 16, 50, 8, 1);"))
        ' The TfhkaNet VE/DO drivers read the printer as ready when it answers the error code a hidden string names
        ' (the PA driver tests a visible "0"): the simulated printer answers that code.
        If sFabricante <> "TU" Then File.WriteAllText(Path.Combine(_dir, "fpsim", "state.txt"), "Error=" & CInt(CDbl(EmbeddedStrings.ReadString(110776))))
        Dim oConfig = Config(sPais, sFabricante)
        PrinterDispatcher.OpenPrinter(oConfig)
        oConfig.MaxSt = FiscalCatalog.getMaxSt(FiscalGlobals.PrinterModel, oConfig)
        Dim dispatch As Func(Of cCydeTra, cRespProv) = AddressOf EnviarDocFiscal.SendPanamaTransaction
        If sFabricante = "TF" Then dispatch = AddressOf EnviarDocFiscal.SendVenezuelaTransaction
        If sFabricante = "TP" Then dispatch = AddressOf EnviarDocFiscal.DOM

        Dim lSent = TimerPass(oConfig, dispatch)

        Dim oTrans = Assert.Single(lSent).oTransERP
        Assert.False(lSent(0).oRespProv.EsError, lSent(0).oRespProv.ExceptionMensaje)
        Assert.Equal({"IVA 16 50 8", "IVA 16 50 8"}, oTrans.lTAXES.Concat(oTrans.lItemsTax).Select(Function(t) $"{t.CodTaxs} {t.MtoTax:0.##} {t.TGravable:0.##} {t.Monto:0.##}"))
        Dim sGravado As String = If(idGravado = 0, "7%N GRAVADO ¡", EmbeddedStrings.ReadString(idGravado))
        Assert.Matches($"\|{sDevice}\|SendCmd\|{Text.RegularExpressions.Regex.Escape(sGravado)}\d+PRODUCTO", File.ReadAllText(Path.Combine(_dir, "fpsim", "journal.txt")))
        Assert.NotEmpty(lSent(0).oRespProv.Numero)
        Assert.Equal(lSent(0).oRespProv.Numero, Value("SELECT Notas7 FROM SAFACT WHERE NumeroD = '100'").ToString)
        Assert.Equal(1L, CLng(Value("SELECT COUNT(*) FROM TOTALAPP_IFTRANS")))
    End Sub

    ''' <summary>
    ''' A pending Colombian document of type sTipo (already numbered SETP100 from the branch's correlatives), its
    ''' client's Colombian data group (named by a hidden string: the program's own name for it, a placeholder here) and
    ''' the config of e-invoice provider sFabricante.
    ''' </summary>
    Private Shared Function PendingColDocument(sTipo As String, sFabricante As String, ParamArray aCred As String()) As cConfig
        PendingInvoice("COL", sTipo, "SETP100")
        Assert.True(Sql("INSERT INTO CORRELSIS (CodSucu, TipoTR, Correl_Prefij, CorrelInt, Correl_Ultim, Correl_Final) VALUES ('00001', '', 'SETP', 0, 100, 5000);
            UPDATE SAFACT SET ObjetoU = ''; UPDATE int_cliemae SET TipoID3 = 1;
            INSERT INTO SAAGRUPOS (CodGrup, TitGrid, CRECOR) VALUES ('" & EmbeddedStrings.GetText(287483) & "', '" & EmbeddedStrings.GetText(287483) & "', 5);"))
        Dim oConfig = Config("COL", sFabricante)
        oConfig.idFiscal = "900123456-7"
        oConfig.oFactElec = New cFacturacionElectronica With {.Testeo = True, .Credenciales = aCred.ToList}
        Return oConfig
    End Function

    ''' <summary>
    ''' Colombia, misFact (COL-MISF, the e-invoice label of EnviarDocFiscal.COL whose value is visible): the pending
    ''' invoice is signed in, posted and its status read at the misFact stand-in; the CUFE and document id it answers
    ''' are saved back to SAFACT.
    ''' </summary>
    <Fact>
    Public Sub PendingInvoiceGoesToMisFactAndItsCufeIsSavedBack()
        Dim oConfig = PendingColDocument("D", "COL-MISF", "usuario-mf", "clave&mf+1", "prov-mf", "18760000001")
        Using s As New EInvoiceCOL2.MisFactStandIn("http://127.0.0.1:47621/", "usuario-mf", "clave&mf+1", "prov-mf")
            Dim oTF = Assert.Single(TimerPass(oConfig, AddressOf EnviarDocFiscal.COL))

            Assert.False(oTF.oRespProv.EsError, oTF.oRespProv.WSRespuesta)
            Dim sId = Assert.Single(s.Documentos.Keys)
            Assert.Equal(100L, CLng(s.Documentos(sId).SelectToken("InvoiceGeneralInformation.InvoiceNumber")))
            Assert.Equal(96, oTF.oRespProv.HaciendaRespuesta.Length)
            Assert.Equal(oTF.oRespProv.HaciendaRespuesta, Value("SELECT Notas8 FROM SAFACT WHERE NumeroD = 'SETP100'").ToString)
            Assert.Equal(sId, Value("SELECT ProveedorRespuesta FROM SAFACT WHERE NumeroD = 'SETP100'").ToString)
        End Using
    End Sub

    ''' <summary>
    ''' Colombia, DispCol (its EnviarDocFiscal.COL label is a hidden string, so the send starts at its class): the
    ''' pending invoice goes to the WsEnviarDocumento stand-in through the WCF client; the CUFE comes back with the
    ''' QR text, and a document the service rejects returns its messages as an error.
    ''' </summary>
    <Fact>
    Public Sub DispColSendsTheInvoiceAndReturnsTheCufeOrTheServiceMessages()
        Dim oConfig = PendingColDocument("FAC", "", "usuario-dc", "clave-dc", "token-dc", "4711")
        Using s As New EInvoiceCOL2.DispColStandIn("http://127.0.0.1:47622/", "usuario-dc", "clave-dc", "token-dc", 4711)
            ' EnviarDocFiscal.COL reads the branch's correlatives before its dispatch.
            Dim oTF = Assert.Single(TimerPass(oConfig, Function(o)
                                                           o.oTransERP.oCorrelativos = SpoolerQueries.getSACORRELSIS(o)
                                                           Return DispCol.putTransaccion(o)
                                                       End Function))
            oConfig.oFactElec.Credenciales(2) = "otro-token"
            Dim oRechazo = DispCol.putTransaccion(oTF)

            Assert.False(oTF.oRespProv.EsError, oTF.oRespProv.WSRespuesta & oTF.oRespProv.ExceptionMensaje)
            Assert.Equal("SETP100", Assert.Single(s.Recibidos.Keys))
            Assert.Contains("CUFE:" & oTF.oRespProv.HaciendaRespuesta, oTF.oRespProv.ProveedorRespuesta)
            Assert.Equal(oTF.oRespProv.HaciendaRespuesta, Value("SELECT Notas8 FROM SAFACT WHERE NumeroD = 'SETP100'").ToString)
            Assert.True(oRechazo.EsError)
            Assert.Contains("Credenciales de la empresa no válidas", oRechazo.WSRespuesta)
        End Using
    End Sub

    ''' <summary>
    ''' A visible e-invoice label whose send the library refuses by the caller key (COL-CYTAVIA: the program's key is a
    ''' hidden string, see the README): the refusal comes back as an error, is kept in the audit record, nothing is
    ''' written back to SAFACT and the document stays pending for the next pass.
    ''' </summary>
    <Fact>
    Public Sub RefusedSendIsAuditedAndTheDocumentStaysPending()
        Dim oConfig = PendingColDocument("FA", "COL-CYTAVIA")

        Dim oTF = Assert.Single(TimerPass(oConfig, AddressOf EnviarDocFiscal.COL))

        Assert.True(oTF.oRespProv.EsError)
        Assert.Contains("Clave no válida", oTF.oRespProv.ExceptionMensaje)
        Assert.Equal(1L, CLng(Value("SELECT COUNT(*) FROM TOTALAPP_IFTRANS")))
        Assert.Equal("", Value("SELECT Notas8 FROM SAFACT WHERE NumeroD = 'SETP100'").ToString)
        Assert.Equal("SETP100", Assert.Single(ADHibrid.getHDoc(oConfig, New cTransaccion)).NumeroD)
    End Sub

    ''' <summary>
    ''' One pass of the spooler's timer (FrmPpal.BGW_DoWork, what Timer_Tick starts) with the printer ready: the pending
    ''' point-of-sale text is printed as a non-fiscal document and the station's X-report command is run and cleared.
    ''' </summary>
    <Fact>
    Public Sub TimerPassPrintsPendingNonFiscalTextAndRunsTheStationsCommand()
        Assert.True(Sql("INSERT INTO taVposAdmin (Id) VALUES (7);
            INSERT INTO taVposAdminDET (Adm_IdReg, Adm_Id, Adm_Accion, Text) VALUES (7, 7, 'PAGO', 'PAGO TARJETA 4321');
            INSERT INTO IFFACT (APP, Comando) VALUES ('EST1', 'FP');"))
        Dim oConfig = Config(EmbeddedStrings.ReadString(109803), "TF")
        oConfig.Estacion = "EST1"
        PrinterDispatcher.OpenPrinter(oConfig)
        Using f As New FrmPpal
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(FrmPpal).GetField("oConfig", flags).SetValue(f, oConfig)
            GetType(FrmPpal).GetMethod("BGW_DoWork", flags).Invoke(f, {f, New ComponentModel.DoWorkEventArgs(Nothing)})
        End Using

        Dim sJournal = File.ReadAllText(Path.Combine(_dir, "fpsim", "journal.txt"))
        ' The non-fiscal line command is a hidden string: the text goes in it as the driver formats it.
        Assert.Contains("|Tfhka.VE|SendCmd|" & String.Format(EmbeddedStrings.ReadString(315068), "PAGO TARJETA 4321"), sJournal)
        Assert.Contains("|Tfhka.VE|PrintXReport|", sJournal)
        Assert.Equal(0L, CLng(Value("SELECT COUNT(*) FROM IFFACT")))
    End Sub

    ''' <summary>
    ''' The graphic representation's print (App.ReportPrinter -> Conectar.ReportBuilder -> the ERP's report printer,
    ''' prnReports.dll's stand-in in stubs/native): the document's report format goes to the configured Windows printer
    ''' with the document's filter and the copies set.
    ''' </summary>
    <Fact>
    Public Sub ReportPrintSendsTheDocumentsFormatToTheWindowsPrinter()
        Assert.True(Sql("INSERT INTO SAASENTDIA (Formato, GuidD) VALUES ('FACTURA', '151')"))
        Dim oTF As New cCydeTra With {.oConfig = Config("COL", ""), .oTransERP = New cTransERP With {.TipoFac = "FA", .NroUnico = 7}}
        oTF.oConfig.oFactElec = New cFacturacionElectronica With {.ImpresoraWindows = "Caja 1"}
        oTF.oConfig.NroCopias = 2

        ReportPrinter.PrintReport(oTF)

        Dim sJob = Assert.Single(File.ReadAllLines(Path.Combine(_dir, "prnreports.txt")))
        Assert.Contains(vbTab & "Format=FACTURA" & vbTab & "Printer=Caja 1" & vbTab & "Copies=2" & vbTab, sJob)
        Assert.Contains(vbTab & "Values=IdTransaccion='7'" & vbTab, sJob)
    End Sub

    ''' <summary>
    ''' The IF transaction audit screen (FrmIFTrans): the day's audit records are listed, and the selected one shows
    ''' its amounts and the printer's or provider's answer in the labels named for them.
    ''' </summary>
    <Fact>
    Public Sub AuditScreenListsTheDaysRecordAndShowsItsAnswer()
        SQLlite.CrearBaseDeDatos()
        Dim oRespProv = cRespProv.ctr("00000042", "Z1A000001", "7")
        oRespProv.WSRespuesta = "ACEPTADO"
        ADHibrid.putTotalApp_IFTrans(New cCydeTra With {.oConfig = Config("", "TF"), .oRespProv = oRespProv,
            .oTransERP = New cTransERP With {.NumeroD = "100", .Descrip = "CLIENTE", .MtoTotal = 50, .TExento = 50, .FechaE = Now,
            .lItemsTrans = New List(Of cItemTrans) From {New cItemTrans With {.CodItem = "P1", .Cantidad = 2, .TotalItem = 50}}}})

        Using f As New FrmIFTrans
            f.Show()
            f.btVer.PerformClick()
            System.Windows.Forms.Application.DoEvents()

            Assert.Equal(1, f.dgvIFTransH.Rows.Count)
            Assert.Equal({"00000042", "7", "ACEPTADO"}, {f.lbNumero.Text, f.lbNumeroZ.Text, f.lbWSRespuesta.Text})
        End Using
    End Sub

    ''' <summary>
    ''' The audit sync (FrmIFTrans, FrmPpal's load): records of this station held only in the ERP are copied into the
    ''' local SQLite store, and records held only locally are pushed up to the ERP.
    ''' </summary>
    <Fact>
    Public Sub AuditSyncCopiesMissingRecordsBothWays()
        SQLlite.CrearBaseDeDatos()
        ADIFTrans.putTotalApp_IFTrans(1L, Environment.MachineName, "central")
        SQLlite.putTotalApp_IFTrans(2L, "local-station", "local")

        ADHibrid.syncTotalApp_IFTrans()

        Assert.Equal({1L, 2L}, SQLlite.getTotalApp_IFTrans().Select(Function(o) o.FechaTicks).OrderBy(Function(t) t))
        Assert.Equal("local", Value("SELECT DATOS FROM TOTALAPP_IFTRANS WHERE FECHATICKS = 2").ToString)
        Assert.Equal(Environment.MachineName, Value("SELECT ESTACION FROM TOTALAPP_IFTRANS WHERE FECHATICKS = 2").ToString)
    End Sub
End Class
