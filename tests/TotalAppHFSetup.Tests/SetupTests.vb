Imports Microsoft.Win32
Imports TotalAppHFSetup

''' <summary>
''' The setup program's jobs: start, version check, update download, shortcuts, UDL file. The
''' update server is the loopback stand-in in stubs/UpdateServer (App.config points the program at it).
''' </summary>
Public Class SetupTests

    ''' <summary>
    ''' Runs once, before any test in the class reads the registry, so each run works on an empty
    ''' Mono registry store in a new temp folder.
    ''' </summary>
    Shared Sub New()
        ' Mono's registry: a fresh machine store, chosen before the first registry read.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", NewTempDir())
    End Sub

    ''' <summary>
    ''' Returns a freshly created, uniquely named temp folder; tests use these for served files, the
    ''' registry store, downloads and the desktop.
    ''' </summary>
    Private Shared Function NewTempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' Pumps the message loop every 20 ms until the condition holds or 20 seconds pass; it returns
    ''' silently on timeout, so the asserts that follow are what report a failure.
    ''' </summary>
    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        Dim limit = Date.Now.AddSeconds(20)
        While Not cond() AndAlso Date.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Looks up by name among the form's top-level controls only; a control nested inside a
    ''' container would not be found this way.
    ''' </summary>
    Private Shared Function Ctl(frm As Form, name As String) As Control
        Return frm.Controls(name)
    End Function

    ''' <summary>
    ''' Serializes the icon to bytes so two icons can be compared by content rather than by
    ''' reference.
    ''' </summary>
    Private Shared Function IconBytes(ico As Drawing.Icon) As Byte()
        Using ms As New MemoryStream
            ico.Save(ms)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>Runs the job with the installed TotalAppHF.exe (older) next to the program and a newer one on the server.</summary>
    Private Shared Sub WithUpdateServer(job As Action)
        ' The served file's text differs from the installed file's, so reading the file afterwards
        ' shows whether the download replaced it.
        Dim served = NewTempDir()
        File.WriteAllText(Path.Combine(served, "TotalAppHF.exe"), "nueva versión")
        Dim installed = Path.Combine(Application.StartupPath, "TotalAppHF.exe")
        ' Creates, back-dates and later deletes the installed file only when none was already
        ' present, leaving an existing one untouched.
        Dim ownInstalled = Not File.Exists(installed)
        If ownInstalled Then
            File.WriteAllText(installed, "instalada")
            File.SetLastWriteTimeUtc(installed, New Date(2020, 1, 1))
        End If
        Try
            ' The server stays up for the whole job and is disposed even if the job throws.
            Using New UpdateServer.Server(served)
                job()
            End Using
        Finally
            If ownInstalled Then File.Delete(installed)
        End Try
    End Sub

    <Fact>
    Public Sub Start_ShowsFoldersSplashIconAndFrameworkVersion()
        ' Writes the framework release value into the 32-bit view of the fresh registry; the test
        ' expects the form to show it as "4.8".
        Using ndp = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).CreateSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full")
            ndp.SetValue("Release", 528040)
        End Using
        ' A separate splash form supplies the reference icon that the main form's icon must match.
        Using frm As New FrmPpal, splash As New FrmSplash
            frm.Show()
            Application.DoEvents()
            Assert.Equal(Path.GetDirectoryName(GetType(FrmPpal).Assembly.Location), Ctl(frm, "lbDirectorio").Text)
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Startup), Ctl(frm, "lbStartupDirectorio").Text)
            Assert.Equal(IconBytes(splash.Icon), IconBytes(frm.Icon))
            Assert.Equal("4.8", Ctl(frm, "lbNetFramework").Text)
        End Using
    End Sub

    <Fact>
    Public Sub VersionCheck_ReadsInfoJsonOfUpdateServer()
        WithUpdateServer(
            Sub()
                ' With the installed file back-dated, the server's date must be the newer one and
                ' no message is expected.
                Dim info = Archivos.getInfoHF()
                Assert.Equal({"TotalAppHF.exe"}, info.lArchivos)
                Assert.Equal("", info.sMensaje)
                Assert.True(info.Fecha > info.FechaHF)
                Assert.Equal(New Date(2019, 12, 31, 20, 0, 0), info.FechaHF)
            End Sub)
    End Sub

    <Fact>
    Public Sub Update_DownloadsListedFilesIntoProgramFolder()
        WithUpdateServer(
            Sub()
                Using frm As New FrmPpal
                    Dim appDir = Path.GetDirectoryName(GetType(FrmPpal).Assembly.Location)
                    Dim downloaded = Path.Combine(appDir, "TotalAppHF.exe")
                    Dim question As String = Nothing
                    ' A message box would block PerformClick, so this timer, running on the same
                    ' UI thread, records the title and button texts of every other open form and
                    ' closes it, letting the click return.
                    Dim closer As New Timer With {.Interval = 100}
                    AddHandler closer.Tick,
                        Sub()
                            For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot frm).ToList()
                                question = box.Text & ": " & String.Join("|", box.Controls.OfType(Of Button).Select(Function(b) b.Text))
                                box.Close()
                            Next
                        End Sub
                    frm.Show()
                    ' The update button is enabled only after the version check has found a newer
                    ' version.
                    WaitFor(Function() Ctl(frm, "btActualizar").Enabled)
                    Assert.StartsWith("Disponible actualización", Ctl(frm, "lbNuevaVersion").Text)
                    closer.Start()
                    CType(Ctl(frm, "btActualizar"), Button).PerformClick()
                    WaitFor(Function() question IsNot Nothing)
                    closer.Dispose()
                    Assert.Equal("nueva versión", File.ReadAllText(downloaded))
                    Assert.Equal("Actualización TotalAppEvrara: Yes|No", question)
                    ' Removes the downloaded copy so it does not stay in the program folder for
                    ' other tests.
                    File.Delete(downloaded)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Update_FileMissingOnServer_IsReportedNotTakenForDownloaded()
        ' A file missing on the server must surface as a web exception rather than be counted as
        ' downloaded.
        WithUpdateServer(Sub() Assert.ThrowsAny(Of Net.WebException)(
            Sub() Archivos.BajarArchivosDesdeURL("http://127.0.0.1:18461/Instalador/", NewTempDir(), New List(Of String) From {"NoExiste.exe"})))
    End Sub

    <Fact>
    Public Sub Shortcuts_PointIntoProgramFolder()
        Dim desktop = NewTempDir()
        ' Points the desktop folder at a temp folder so the shortcut lands where the test can read
        ' it.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        Using frm As New FrmPpal
            frm.Show()
            Application.DoEvents()
            ' Unchecks the two interface shortcut options and checks the sales desktop one, so
            ' Ejecutar creates that shortcut.
            CType(Ctl(frm, "ckInterfazFiscalDesk"), CheckBox).Checked = False
            CType(Ctl(frm, "ckInterfazFiscalIni"), CheckBox).Checked = False
            CType(Ctl(frm, "ckVentasFiscalesDesk"), CheckBox).Checked = True
            ' The link is expected to hold the target path as a null-terminated string in the
            ' default encoding; joining both byte arrays with commas lets Contains find it as a
            ' byte sequence.
            Dim target = Text.Encoding.Default.GetBytes(Path.Combine(Ctl(frm, "lbDirectorio").Text, "TotalVentasHF.lnk") & vbNullChar)
            CType(Ctl(frm, "btEjecutar"), Button).PerformClick()
            Dim link = File.ReadAllBytes(Path.Combine(desktop, "Despacho Virtual.lnk"))
            Assert.Contains(String.Join(",", target), String.Join(",", link))
        End Using
    End Sub

    <Fact>
    Public Sub AbrirUDL_MissingFile_TellsSo()
        Using frm As New FrmPpal
            frm.Show()
            Application.DoEvents()
            CType(Ctl(frm, "btAbrirUDL"), Button).PerformClick()
            ' The message is expected as the text of a control on the form itself, not in a
            ' separate dialog.
            Assert.Contains(frm.Controls.Cast(Of Control), Function(c) c.Text = "No se encuentra el archivo <CNXEvrara.UDL>")
        End Using
    End Sub

End Class
