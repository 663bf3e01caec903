''' <summary>
''' The program as the README starts it: splash, then the main window, whose load opens the database
''' through the connection file. Under the placeholder hidden strings and without OleDb the connection
''' cannot load, so the program logs that (id 4511) and stops at its own error message.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsAsFarAsTheDatabaseCheck()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "cyrilio-" & Guid.NewGuid().ToString("N"))).FullName
        Directory.CreateDirectory(Path.Combine(dir, "BaseDeDatos"))
        File.WriteAllText(Path.Combine(dir, "BaseDeDatos", "BaseDeDatos.accdb"), "")
        File.WriteAllText(Path.Combine(dir, "BaseDeDatos", "BaseDeDatos.Inventarios.accdb"), "")
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ -boot") With {.WorkingDirectory = dir, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim log = Path.Combine(dir, "19350")
        Using p = Process.Start(info)
            Dim until = Now.AddSeconds(60)
            Do While Now < until AndAlso Not (File.Exists(log) AndAlso File.ReadAllText(log).Contains("4511"))
                Threading.Thread.Sleep(500)
            Loop
            Dim running = Not p.HasExited
            If running Then p.Kill()
            Assert.True(running)
        End Using
        Assert.Contains("4511", File.ReadAllText(log))
    End Sub
End Class
