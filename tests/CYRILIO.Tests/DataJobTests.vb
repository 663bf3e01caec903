Imports System.Reflection
Imports System.Windows.Forms
Imports Licensing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The data jobs of the main window and the settings form on the SQLite stand-in of the ERP database
''' (stubs/ErpDatabase/erp_schema.sql, named by the connection file the connector reads) and the simulated
''' printer. The program's own statements are hidden strings (placeholders here): where one fails the program
''' logs it and shows its error message, which the tests close as a user would.
''' </summary>
Public Class DataJobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, and every instance creates a fresh folder named
    ''' by a GUID without hyphens. The database, connection file and printer files of one test are
    ''' therefore never seen by another.
    ''' </summary>
    Private ReadOnly _dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "cyrdata-" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' This is a Windows Forms timer, so it ticks on the thread's message loop, for example inside
    ''' a modal message box's loop. That lets CloseMessages close the error boxes that would
    ''' otherwise block the test.
    ''' </summary>
    Private WithEvents _closer As New Timer With {.Interval = 100}

    Public Sub New()
        Environment.SetEnvironmentVariable("FPSIM_DIR", Path.Combine(_dir, "printer"))
        ' The connection file gives "Data Source=erp.db" as a relative path, so the working
        ' directory has to be _dir before the connection opens. Otherwise erp.db would land
        ' elsewhere.
        Environment.CurrentDirectory = _dir
        AppState.Port = "COM1"
        File.WriteAllText(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL), "[oledb]" & vbCrLf & "Provider=SQLite;Data Source=erp.db" & vbCrLf)
        SharedResources.Connection.Conexion(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL))
        ' The schema script is copied next to the test assembly. The connector's Ejecutar must
        ' report a non-negative result, and LoadConnectionSettings must succeed, before any test
        ' uses Database.
        Assert.True(SharedResources.Connection.Ejecutar(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "erp_schema.sql"))) >= 0)
        Assert.True(Database.LoadConnectionSettings())
        _closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _closer.Dispose()
    End Sub

    Private Sub CloseMessages() Handles _closer.Tick
        ' ToList takes a copy first, because closing a form removes it from Application.OpenForms,
        ' and enumerating the live collection would then fail. The boxes are matched by type name
        ' rather than by type.
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            box.Close()
        Next
    End Sub

    ''' <summary>
    ''' This reads a property by name, public or not, which reaches the forms' controls. An unknown
    ''' name makes GetProperty return Nothing, and GetValue then throws a NullReferenceException.
    ''' </summary>
    Private Shared Function Member(owner As Object, name As String) As Object
        Return owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Shared Function Text(owner As Object, ParamArray names As String()) As String()
        Return names.Select(Function(n) CType(Member(owner, n), Control).Text).ToArray()
    End Function

    ''' <summary>
    ''' This invokes a non-public instance handler with the owner as sender and EventArgs.Empty, as
    ''' if its event had fired. An exception inside the handler arrives wrapped in a
    ''' TargetInvocationException.
    ''' </summary>
    Private Shared Sub Run(owner As Object, handler As String)
        owner.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(owner, {owner, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub DatabaseStatementsGoToTheConnectorAndAFailureTakesTheProgramsErrorPath()
        ' The parameters follow the statement as alternating name and value arguments.
        Assert.True(SharedResources.Connection.Ejecutar("INSERT INTO TALICT3 (Id, Descrip) VALUES (@Id, @Descrip)", "@Id", "7", "@Descrip", "EMPRESA") >= 0)
        Assert.Equal("EMPRESA", Database.QuerySingleObject(Of CYRILIO.LicenseType)("SELECT Id, Descrip FROM TALICT3").Descrip)
        ' Exactly one row was inserted, so the DELETE reports a count of 1.
        Assert.Equal(1, Database.ExecuteCommand("DELETE FROM TALICT3", False))
        Assert.Empty(Database.QueryTable("SELECT Id FROM TALICT3", False).Rows)
        ' The result is ignored on purpose: the failure is recorded in HasError instead of being
        ' thrown.
        Database.QueryTable("SELECT Id FROM NOSUCHTABLE", False)
        Assert.True(Database.HasError)
    End Sub

    <Fact>
    Public Sub ZReportsOfThePrinterAreStoredForTheSalesBook()
        Directory.CreateDirectory(Path.Combine(_dir, "printer"))
        ' Only the first Z report takes these amounts. The second one starts from cleared
        ' accumulators, so the stored rows read 50|1000|160 and then 0|0|0.
        File.WriteAllLines(Path.Combine(_dir, "printer", "state.txt"), {"Acc.FreeSalesTax=50", "Acc.GeneralRate1Sale=1000", "Acc.GeneralRate1Tax=160"})
        AppState.Manufacturer = "0"
        FiscalPrinterCommands.RunZReport()
        FiscalPrinterCommands.RunZReport()

        Dim stored = CYRILIO.ZReportForm.StoreZReports("Z1A0000001", 1, 2)
        Assert.Equal({1, 2}, stored.Select(Function(z) z.NumberOfLastZReport).ToArray())
        Dim rows = SharedResources.Connection.Tabla("SELECT Serial, NroZ, FreeSalesTax, GeneralRate1Sale, GeneralRate1Tax FROM FPZRP ORDER BY NroZ")
        Assert.Equal({"Z1A0000001|1|50|1000|160", "Z1A0000001|2|0|0|0"}, rows.Rows.Cast(Of DataRow)().Select(
                     Function(r) $"{r!Serial}|{r!NroZ}|{CDec(r!FreeSalesTax)}|{CDec(r!GeneralRate1Sale)}|{CDec(r!GeneralRate1Tax)}").ToArray())
    End Sub

    <Fact>
    Public Sub SettingsFormShowsTheStateAndAceptarStoresIt()
        AppState.ConfigPath = Path.Combine(_dir, "config.json")
        AppState.Config = New CYRILIO.cConfiguracion
        AppState.Manufacturer = "3"
        ' TaxId is set as "j-1", but the stored row is expected to hold "J-1", so saving
        ' uppercases it.
        AppState.SazDirectory = "CALLE 1" : AppState.TaxId = "j-1" : AppState.BranchCode = "01"
        AppState.RemoteMode = 1 : AppState.ServerUrl = "http://127.0.0.1:9/" : AppState.ServerUser = "usr" : AppState.ServerPassword = "pwd"
        For Each name In {"EMPRESA", "EMPRESA 2"} ' the second save rewrites the row the first one added
            AppState.SazName = name
            Using form As New CYRILIO.FrmConf
                form.Show()
                ' Position 1 swaps the combo box's Text for its SelectedIndex, so RemoteMode 1 is
                ' expected to appear as "1".
                Assert.Equal({name, "1", "http://127.0.0.1:9/", "usr", "pwd"}, Text(form, "txDescrip", "ReportTypeBox", "TXUrl", "TxUsua", "TXPass").Select(
                             Function(t, i) If(i = 1, CStr(CType(Member(form, "ReportTypeBox"), ComboBox).SelectedIndex), t)).ToArray())
                CType(Member(form, "BtAcep"), Button).PerformClick()
            End Using
        Next

        Dim rows = SharedResources.Connection.Tabla("SELECT Name, Direc, TaxId, Remoto, Sucu, URL, UserR, Pass FROM SAZDATA")
        Assert.Equal("EMPRESA 2|CALLE 1|J-1|1|01|http://127.0.0.1:9/|usr|pwd", String.Join("|", rows.Rows.Cast(Of DataRow)().Single().ItemArray))
        Assert.Equal(3, Newtonsoft.Json.JsonConvert.DeserializeObject(Of CYRILIO.cConfiguracion)(File.ReadAllText(AppState.ConfigPath)).Fabricante)
    End Sub

    <Fact>
    Public Sub TaxRatesShownAreProgrammedAndReadBack()
        AppState.Manufacturer = "2"
        Using form As New CYRILIO.FrmPpal
            For Each label In {"TaxGLabel=12%", "TaxRLabel=08%", "TaxALabel=25%"}
                ' Each entry has the form "control=text" and is split at "=" into the control name
                ' and the text it is given.
                CType(Member(form, label.Split("="c)(0)), Control).Text = label.Split("="c)(1)
            Next
            Run(form, "SaveTaxes")
            ' The invoice labels show the rates as they were read back, keeping the leading zero
            ' of "08%".
            Assert.Equal({"12%", "08%", "25%"}, Text(form, "InvoiceTaxGLabel", "InvoiceTaxRLabel", "InvoiceTaxALabel"))
        End Using
    End Sub
End Class
