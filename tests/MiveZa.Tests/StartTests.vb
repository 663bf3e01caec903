Imports System.Diagnostics
Imports System.IO
Imports Xunit

Public Class StartTests
    ''' <summary>
    ''' The program started as its users start it, with the /TXTBuild switch: frm_Splash writes the build file
    ''' (ProductName.build in the working folder) and the program ends.
    ''' </summary>
    <Fact>
    Public Sub TxtBuildSwitchWritesTheBuildFileAndEnds()
        Dim dir As String = Path.GetDirectoryName(GetType(Global.MiveZa.frm_Splash).Assembly.Location)
        Dim buildFile As String = Path.Combine(dir, "MiveZa.build")
        If File.Exists(buildFile) Then File.Delete(buildFile)
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(dir, "MiveZa.exe") & """ /TXTBuild") With {
            .WorkingDirectory = dir, .UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(60000), "the program did not end after writing the build file")
        End Using
        Assert.True(File.Exists(buildFile))
        Assert.StartsWith("V. 1.0.", File.ReadAllText(buildFile).Trim())
    End Sub
End Class
