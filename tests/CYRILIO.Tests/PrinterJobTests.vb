Imports Licensing

''' <summary>
''' The printer jobs of the main window, through FiscalPrinterCommands as its tiles and buttons call it,
''' on a fresh simulated printer per test (makers 0 Tfhka, 2 ZemaImporter, 3 pnpdll), checking its journal.
''' </summary>
Public Class PrinterJobTests
    ''' <summary>
    ''' Only the path is built here. ZTotalsOfADayAddSalesLessReturns creates the folder itself
    ''' because it writes state.txt before any command runs.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "fpsim-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' FPSIM_DIR is a process-wide variable. Each instance points it at its own folder, so
        ' every test sees a fresh printer.
        Environment.SetEnvironmentVariable("FPSIM_DIR", _dir)
        AppState.Port = "COM1"
    End Sub

    Private Function Journal() As String
        Return File.ReadAllText(Path.Combine(_dir, "journal.txt"))
    End Function

    Private Function State(key As String) As String
        ' This takes the first "key=" line and returns the text after the "=", so "ZCounter=1"
        ' gives "1". First throws if the key is missing.
        Return File.ReadAllLines(Path.Combine(_dir, "state.txt")).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
    End Function

    <Theory>
    <InlineData("0", "|Tfhka.VE|PrintXReport|")>
    <InlineData("2", "|Zema|PrintXReport|")>
    <InlineData("3", "|pnpdll|PFrepx|")>
    Public Sub XReport(maker As String, expected As String)
        AppState.Manufacturer = maker
        FiscalPrinterCommands.RunXReport()
        Assert.Contains(expected, Journal())
    End Sub

    <Theory>
    <InlineData("0")>
    <InlineData("2")>
    <InlineData("3")>
    Public Sub ZReportClosesTheDayAndZByNumberReprintsIt(maker As String)
        AppState.Manufacturer = maker
        FiscalPrinterCommands.RunZReport()
        Assert.Equal("1", State("ZCounter"))
        Assert.StartsWith("1|", File.ReadAllLines(Path.Combine(_dir, "zreports.txt")).Single())

        FiscalPrinterCommands.PrintZReportByNumber(1)
        ' Maker 0 logs the range as "1-1:1". Makers 2 and 3 pad each bound to four digits, giving
        ' "0001-0001", under their own command names.
        Dim expected = If(maker = "0", "|PrintZReportRange|1-1:1", If(maker = "2", "|PrintZReportRange|0001-0001", "|PFRepMemoriaNumero|0001-0001"))
        Assert.Contains(expected, Journal())
    End Sub

    <Fact>
    Public Sub ZTotalsOfADayAddSalesLessReturns()
        ' The expected totals trace as follows: base 1000 − 100 = 900, tax 160 − 16 = 144, total
        ' 50 + 900 + 144 = 1094. The second Z report makes ZNumber 2. Directory.CreateDirectory
        ' returns the folder's info, which supplies the path.
        File.WriteAllLines(Path.Combine(Directory.CreateDirectory(_dir).FullName, "state.txt"), {"Acc.FreeSalesTax=50", "Acc.GeneralRate1Sale=1000",
            "Acc.GeneralRate1Tax=160", "Acc.GeneralRateDevolution=100", "Acc.GeneralRateTaxDevolution=16"})
        AppState.Manufacturer = "0"
        FiscalPrinterCommands.RunZReport()
        FiscalPrinterCommands.RunZReport()

        Dim totals = FiscalPrinterCommands.GetZReportTotals(Date.Today)
        Assert.Equal(2, totals.ZNumber)
        Assert.Equal(50D, totals.Exento)
        Assert.Equal(900D, totals.Base)
        Assert.Equal(144D, totals.TaxAmount)
        Assert.Equal(1094D, totals.Total)
    End Sub

    <Fact>
    Public Sub MemoryRangeByNumberAndByDateSendTheirCommands()
        AppState.Manufacturer = "0"
        FiscalPrinterCommands.PrintZReportRange(0, 1, 3)
        FiscalPrinterCommands.PrintZReportDateRange(1, Date.Today, Date.Today)
        ' The journal is split on LF and the lines carrying "|SendCmd|" are counted. The number
        ' range and the date range each send one command, which gives 2.
        Assert.Equal(2, Journal().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Count(Function(l) l.Contains("|SendCmd|")))
    End Sub

    <Theory>
    <InlineData("2")>
    <InlineData("3")>
    Public Sub DrawerOpens(maker As String)
        AppState.Manufacturer = maker
        FiscalPrinterCommands.OpenDrawer()
        Assert.Equal("1", State("Drawer"))
    End Sub

    <Theory>
    <InlineData("0", "|Tfhka.VE|SendCmd|68720")>
    <InlineData("2", "|Zema|EndCommand|")>
    <InlineData("3", "|pnpdll|PFCierraNF|")>
    Public Sub NonFiscalDocumentPrints(maker As String, expected As String)
        AppState.Manufacturer = maker
        FiscalPrinterCommands.PrintNonFiscalDocument()
        Assert.Contains(expected, Journal())
        ' Maker 0 is checked only through its journal line; its state has no LastNonFiscal check
        ' here.
        If maker <> "0" Then Assert.Equal("1", State("LastNonFiscal"))
    End Sub

    <Theory>
    <InlineData("2", "|Zema|ResetDocument|")>
    <InlineData("3", "|pnpdll|PFreset|")>
    Public Sub ResetCancelsTheOpenDocument(maker As String, expected As String)
        AppState.Manufacturer = maker
        FiscalPrinterCommands.CancelOpenDocument()
        Assert.Contains(expected, Journal())
        Assert.Equal("0", State("DocOpen"))
    End Sub

    <Theory>
    <InlineData("0")>
    <InlineData("2")>
    Public Sub TaxRatesAreReadFromThePrinter(maker As String)
        AppState.Manufacturer = maker
        Dim rates = FiscalPrinterCommands.ReadTaxRates()
        ' Each rate goes through CInt and back to text, so a reply such as "08" compares as "8".
        Assert.Equal({"16", "8", "31"}, {rates.GeneralTaxCode, rates.ReducedTaxCode, rates.AdditionalTaxCode}.Select(Function(r) CStr(CInt(r))).ToArray())
    End Sub

    <Fact>
    Public Sub TaxRatesAreProgrammed()
        AppState.Manufacturer = "3"
        FiscalPrinterCommands.ProgramTaxRates(New CYRILIO.TAXES With {.GeneralTaxCode = "12", .ReducedTaxCode = "09", .AdditionalTaxCode = "22"})
        ' The printer stores each programmed rate with two decimals, so "09" becomes "9.00".
        Assert.Equal({"12.00", "9.00", "22.00"}, {State("Tax1"), State("Tax2"), State("Tax3")})
    End Sub
End Class
