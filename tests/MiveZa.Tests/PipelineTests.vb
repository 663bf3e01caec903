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
        File.WriteAllText(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL), "[oledb]" & vbCrLf & "Provider=SQLite;Data Source=erp.db;Initial Catalog=ERP" & vbCrLf)
        SharedServices.ConnectionParameters = SharedServices.ConnectorPrimary.Conexion(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL))
        Assert.True(Sql(File.ReadAllText(Path.Combine(Repo, "stubs", "ErpDatabase", "erp_schema.sql"))))
    End Sub

    Private Shared Function Sql(s As String) As Boolean
        Return SharedServices.ConnectorPrimary.Ejecutar(s)
    End Function

    Private Shared Function Value(s As String) As Object
        Return SharedServices.ConnectorPrimary.Tabla(s).Rows(0)(0)
    End Function

    Private Shared Sub PendingInvoice(sPais As String)
        Assert.True(Sql("INSERT INTO SACONF (CodSucu, Descrip, idVersion, idFiscal, Observa) VALUES ('00001', 'EMPRESA', 70000, 'J000000001', '01');
            INSERT INTO int_usuaempr VALUES ('00001', 'FA', '01');
            INSERT INTO int_cliemae (CodClie, Descrip, DescripExt, ID3, TipoID, TipoID3, TipoCli, Direc1, Email) VALUES ('C1', 'CLIENTE', '', 'V12345678', 0, 0, 0, 'CARACAS', 'c@example.test');
            INSERT INTO ITEMFAC (CodSucu, TipoFac, NumeroD, NroLinea, CodItem, Descrip1, GRAVADO, Cantidad, Precio, PriceO, Descuento, TotalItem, MtoTax, TipoIVA, EsServ, Unidad)
              VALUES ('00001', 'FA', '100', 1, 'P1', 'PRODUCTO', 1, 2, 25, 25, 0, 50, 0, 0, 0, 'UND');
            INSERT INTO FACAVT (FCAVT_CODS, FCAV_TIPOC, FCAVTA_CODI, FCAVTA_NUME, FCAVT_DESC, FCAVT_MONT, FCAVT_INST, FCAVT_FCTC, FCAVT_FCMX) VALUES ('00001', 'FA', 'EFECTIVO', '100', 'EFECTIVO', 50, 0, 0, 0);
            INSERT INTO SAFACT (NroUnico, CodSucu, TipoFac, CodTUsua, NumeroD, FechaE, CodClie, ID3, Descrip, Direc1, REFERE, ORDENL, Monto, MontoItems, MontoOri, MontoItemsOri,
              MtoTotal, TExento, MontoImp, CancelE, Contado, NroCtrol, HaciendaRespuesta, ProveedorRespuesta, Notas10)
              VALUES (1, '00001', 'FA', 'FA', '100', date('now'), 'C1', 'V12345678', 'CLIENTE', 'CARACAS', '" & sPais & "', '', 50, 50, 50, 50, 50, 50, 0, 50, 50, '', '', '', '');"))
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
    ''' Per country branch with a printer maker code: the pending invoice is printed on the maker's simulated printer
    ''' (the driver's commands reach the journal), the printer's numbers are written back to SAFACT and the
    ''' transaction is recorded in the ERP's audit table.
    ''' </summary>
    <Theory>
    <InlineData(109803, "TF", "Tfhka.VE")>
    <InlineData(61951, "TP", "Tfhka.DO")>
    <InlineData(74762, "TU", "Tfhka.PA")>
    Public Sub PendingInvoicePrintsOnTheCountrysPrinterAndTheResultIsSavedBack(idPais As Integer, sFabricante As String, sDevice As String)
        Dim sPais As String = EmbeddedStrings.ReadString(idPais)
        PendingInvoice(sPais)
        ' The TfhkaNet VE/DO drivers read the printer as ready when it answers the error code a hidden string names
        ' (the PA driver tests a visible "0"): the simulated printer answers that code.
        If sFabricante <> "TU" Then File.WriteAllText(Path.Combine(_dir, "fpsim", "state.txt"), "Error=" & CInt(CDbl(EmbeddedStrings.ReadString(110776))))
        Dim oConfig = Config(sPais, sFabricante)
        PrinterDispatcher.OpenPrinter(oConfig)
        oConfig.MaxSt = FiscalCatalog.getMaxSt(FiscalGlobals.DefaultModel, oConfig)
        Dim dispatch As Func(Of cCydeTra, cRespProv) = AddressOf EnviarDocFiscal.SendPanamaTransaction
        If sFabricante = "TF" Then dispatch = AddressOf EnviarDocFiscal.SendVenezuelaTransaction
        If sFabricante = "TP" Then dispatch = AddressOf EnviarDocFiscal.DOM

        Dim lSent = TimerPass(oConfig, dispatch)

        Assert.Single(lSent)
        Assert.False(lSent(0).oRespProv.EsError, lSent(0).oRespProv.ExceptionMensaje)
        Assert.Contains($"|{sDevice}|SendCmd|", File.ReadAllText(Path.Combine(_dir, "fpsim", "journal.txt")))
        Assert.NotEmpty(lSent(0).oRespProv.Numero)
        Assert.Equal(lSent(0).oRespProv.Numero, Value("SELECT Notas7 FROM SAFACT WHERE NumeroD = '100'").ToString)
        Assert.Equal(1L, CLng(Value("SELECT COUNT(*) FROM TOTALAPP_IFTRANS")))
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
