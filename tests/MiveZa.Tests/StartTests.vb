Imports System.Diagnostics
Imports System.IO
Imports App
Imports Xunit

' The start tests change the working folder (the program reads its files from there): no parallel runs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start of the spooler (frm_Splash -> FrmSplashFactElec -> FrmPpal) and what FrmPpal_Load runs, on the
''' SQLite ERP stand-in (stubs/ErpDatabase) that the UDL connection file points at.
''' </summary>
Public Class StartTests
    Private Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))

    ''' <summary>A copy of the program's build folder with the UDL file, the ERP file and, if given, a saved config.</summary>
    Private Shared Function RunFolder(Optional config As String = Nothing) As String
        Dim src As String = Path.Combine(Repo, "009_MiveZa", "src", "bin", "Debug", "net48")
        Dim dir As String = Path.Combine(Path.GetTempPath(), "mivezarun-" & Guid.NewGuid().ToString("N"))
        For Each d In Directory.GetDirectories(src, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(d.Replace(src, dir))
        Next
        Directory.CreateDirectory(dir)
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            File.Copy(f, f.Replace(src, dir))
        Next
        File.WriteAllText(Path.Combine(dir, TalteRex.Conectar.ArchivoUDL), "[oledb]" & vbCrLf & "; Everything after this line is an OLE DB initstring" & vbCrLf & "Provider=SQLite;Data Source=erp.db;Initial Catalog=ERP" & vbCrLf)
        Dim cnx As New TalteRex.Conectar
        cnx.Conexion(Path.Combine(dir, TalteRex.Conectar.ArchivoUDL))
        Assert.True(cnx.Ejecutar(File.ReadAllText(Path.Combine(Repo, "stubs", "ErpDatabase", "erp_schema.sql"))) >= 0)
        Assert.True(cnx.Ejecutar("INSERT INTO SACONF (CodSucu, Descrip, idVersion, idFiscal) VALUES ('EXEDFS', 'EMPRESA', 70000, 'J000000001')") >= 0)
        ' The saved config lives where FiscalGlobals.ConfigFilePath names it (a hidden-string path: its placeholder).
        If config IsNot Nothing Then File.WriteAllText(Path.Combine(dir, EmbeddedStrings.ReadString(335319)), config)
        Return dir
    End Function

    Private Shared Function Start(dir As String, Optional args As String = "") As Process
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(dir, "MiveZa.exe") & """ " & args) With {
            .WorkingDirectory = dir, .UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(psi)
    End Function

    Private Shared Function Log(dir As String) As String
        Dim logDir As String = Path.Combine(dir, "log")
        Return If(Directory.Exists(logDir), String.Join("", Directory.GetFiles(logDir).Select(Function(f) File.ReadAllText(f))), "")
    End Function

    ''' <summary>With /TXTBuild, frm_Splash writes the build file (ProductName.build in the working folder) and the program ends.</summary>
    <Fact>
    Public Sub TxtBuildSwitchWritesTheBuildFileAndEnds()
        Dim dir As String = RunFolder()
        Using p As Process = Start(dir, "/TXTBuild")
            Assert.True(p.WaitForExit(60000), "the program did not end after writing the build file")
        End Using
        Assert.StartsWith("V. 1.0.", File.ReadAllText(Path.Combine(dir, "MiveZa.build")).Trim())
    End Sub

    ''' <summary>
    ''' The program starts with a saved config for the simulated TF printer: FrmPpal_Load makes its folders, opens the
    ''' ERP file, loads the config (writing back the database name) and EstadoSpooler reaches the licence check; the
    ''' licence stand-in refuses, so the spooler stays stopped: no timer pass reads the pending documents.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheSpoolerWindowAndARefusedLicenceLeavesItStopped()
        Dim dir As String = RunFolder("{""Save"": true, ""CodPais"": ""VEN"", ""CodFabricante"": ""TF"", ""CodSucu"": ""00001"", ""CodEsta"": [""001""], ""Puerto"": ""COM1"", ""NoVerificarEjecucionApp"": true}")
        Using p As Process = Start(dir)
            Try
                Dim t As Date = Now.AddSeconds(60)
                Do Until Log(dir).Contains("Licencia Tipo") OrElse p.HasExited OrElse Now > t
                    Threading.Thread.Sleep(500)
                Loop
                Threading.Thread.Sleep(5000)
                Assert.False(p.HasExited, "the program ended during the start")
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
        Assert.True(Directory.Exists(Path.Combine(dir, "DocumentosFacturar")))
        Assert.Contains("""BaseDatos"": ""ERP""", File.ReadAllText(Path.Combine(dir, EmbeddedStrings.ReadString(335319))))
        Dim sLog As String = Log(dir)
        Assert.Contains("Licencia Tipo: 2, Serial: SIM", sLog)
        Assert.DoesNotContain("FROM SAFACT", sLog)
    End Sub

    ''' <summary>ConfigStore writes the config as JSON and reads it back, completing it from the ERP (SACONF).</summary>
    <Fact>
    Public Sub ConfigRoundTripsThroughConfigStore()
        Dim dir As String = RunFolder()
        Environment.CurrentDirectory = dir
        SharedServices.ConnectionParameters = SharedServices.ConnectorPrimary.Conexion(Path.Combine(dir, TalteRex.Conectar.ArchivoUDL))
        ConfigStore.SaveConfig(New CydeTra.cConfig With {.Save = True, .BaseDatos = "ERP", .CodPais = "VEN", .CodFabricante = "TF",
                               .CodSucu = "00001", .CodEsta = New List(Of String) From {"001", "002"}, .Puerto = "COM7", .NroCopias = 2})
        Dim c As CydeTra.cConfig = ConfigStore.LoadConfig()
        Assert.True(c.Save)
        Assert.Equal("TF", c.CodFabricante)
        Assert.Equal("COM7", c.Puerto)
        Assert.Equal(2, c.NroCopias)
        Assert.Equal({"001", "002"}, c.CodEsta)
        Assert.Equal("J000000001", c.idFiscal)
    End Sub
End Class
