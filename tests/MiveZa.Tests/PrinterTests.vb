Imports System.IO
Imports System.Linq
Imports App
Imports Xunit

''' <summary>
''' The printer jobs of the spooler, through PrinterDispatcher as FrmPpal and its forms call it, per maker code on a
''' fresh simulated printer (stubs/FiscalSim, the native stand-ins and PrinterApi), checking its journal and state.
''' </summary>
Public Class PrinterTests
    ''' <summary>
    ''' Each xUnit test gets a new class instance, so each test has its own empty simulator folder
    ''' and its own fresh printer.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "fpsim-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' The simulator writes journal.txt, state.txt and zreports.txt into the folder named by
        ' FPSIM_DIR, and the helpers below read them from there.
        Environment.SetEnvironmentVariable("FPSIM_DIR", _dir)
    End Sub

    Private Function Journal() As String
        Return File.ReadAllText(Path.Combine(_dir, "journal.txt"))
    End Function

    Private Function State(key As String) As String
        ' state.txt holds key=value lines, and this returns the text after the first "key=". For
        ' example, "ZCounter=1" gives "1". First throws if no line has that key.
        Return File.ReadAllLines(Path.Combine(_dir, "state.txt")).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
    End Function

    Private Shared Function Config(maker As String) As CydeTra.cConfig
        ' A minimal config: only the maker code varies, and every test uses port COM1.
        Return New CydeTra.cConfig With {.CodFabricante = maker, .Puerto = "COM1", .NoVerificarEjecucionApp = True}
    End Function

    ''' <summary>
    ''' Each row gives a maker code, the status number that maker reports, and the journal fragments
    ''' for its X report and its non-fiscal document.
    ''' </summary>
    <Theory>
    <InlineData("TF", "0", "|Tfhka.VE|PrintXReport|", "|Tfhka.VE|SendCmd|314867")>
    <InlineData("TU", "0", "|Tfhka.PA|PrintXReport|", "|Tfhka.PA|SendCmd|89")>
    <InlineData("TP", "0", "|Tfhka.DO|PrintXReport|", "|Tfhka.DO|SendCmd|314867")>
    <InlineData("BE", "4", "|BemaFI32|LecturaX|", "|BemaFI32|CierraInformeGerencial|")>
    <InlineData("PE", "000", "|PrinterApi|ImprimirReporteX|", "|PrinterApi|ComandoNoFiscalCerrar|")>
    <InlineData("IT", "80000", "|pnpdll|PFrepx|", "|pnpdll|PFCierraNF|")>
    <InlineData("VM", "NN", "|VMAX|ReporteX|", "|VMAX|CerrarDNF|")>
    <InlineData("DF", "0", "|DFISCAL|ReporteX|", "|DFISCAL|CerrarCNF|")>
    Public Sub OpenStatusSerialXZAndNonFiscalRunOnTheMakersPrinter(maker As String, status As String, xReport As String, nonFiscal As String)
        Dim c = Config(maker)
        PrinterDispatcher.OpenPrinter(c)
        Assert.Equal(status, PrinterDispatcher.GetPrinterStatus(c).EstadoNumero)
        ' Only the end of the serial is checked, since the text before the simulator's serial can
        ' differ by maker.
        Assert.EndsWith("SIM0000001", PrinterDispatcher.GetSerialNumber(c))
        PrinterDispatcher.PrintXReport(c)
        PrinterDispatcher.PrintZReport(c)
        PrinterDispatcher.PrintNoFiscal(c)
        PrinterDispatcher.ClosePrinter(c)

        Assert.Contains(xReport, Journal())
        ' A fresh printer has taken no Z report, so the single Z report brings the counter to 1
        ' and writes one line.
        Assert.Equal("1", State("ZCounter"))
        Assert.Single(File.ReadAllLines(Path.Combine(_dir, "zreports.txt")))
        Assert.Contains(nonFiscal, Journal())
    End Sub

    <Fact>
    Public Sub TfhkaSerialIsThePrintersTheDemoSerialOrTheFailureText()
        Dim c = Config("TF")
        PrinterDispatcher.OpenPrinter(c)
        Assert.Equal("SIM0000001", PrinterDispatcher.GetSerialNumber(c))
        ' The demo flag is shared static state, so the Finally block resets it for the tests that
        ' follow.
        ProgramSettings.ProgramInfo.demo = True
        Try
            Assert.Equal(EmbeddedStrings.ReadString(313714), PrinterDispatcher.GetSerialNumber(c))
        Finally
            ProgramSettings.ProgramInfo.demo = False
        End Try

        ' Overwriting state.txt with Online=0 takes the printer offline, and it is opened again
        ' before the serial is read.
        File.WriteAllText(Path.Combine(_dir, "state.txt"), "Online=0")
        PrinterDispatcher.OpenPrinter(c)
        Assert.Equal(EmbeddedStrings.ReadString(313678), PrinterDispatcher.GetSerialNumber(c))
    End Sub

    ''' <summary>A Z report that the offline TF printer refuses reaches the caller, which keeps the closure pending.</summary>
    <Fact>
    Public Sub TfhkaZReportOnAnOfflinePrinterFailsToTheCaller()
        Dim c = Config("TF")
        PrinterDispatcher.OpenPrinter(c)
        File.WriteAllText(Path.Combine(_dir, "state.txt"), "Online=0")
        PrinterDispatcher.OpenPrinter(c)
        Assert.ThrowsAny(Of Exception)(Sub() PrinterDispatcher.PrintZReport(c))
    End Sub

    <Fact>
    Public Sub ElectronicInvoiceSerialIsTheWindowsPrinterName()
        ' No OpenPrinter call is needed here, because with electronic invoicing the serial comes
        ' from the config.
        Dim c = Config("XX")
        c.oFactElec = New CydeTra.cFacturacionElectronica With {.ImpresoraWindows = "PDF"}
        Assert.Equal("PDF", PrinterDispatcher.GetSerialNumber(c))
    End Sub

    <Fact>
    Public Sub AppRunningCheckFindsThisProcess()
        ' An empty config is enough, and the test process itself should count as running.
        Assert.True(PrinterDispatcher.CheckAppRunning(New CydeTra.cConfig) >= 1)
    End Sub
End Class
