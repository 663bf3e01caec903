' Downloads the SISPOS.prn report file from a fixed server into the current working directory and
' reports on its status. The download chooses one of two server files by comparing the given
' version number with 9000604, and it will not replace a local copy that another process holds
' open. The status method combines two registry lookups with the local file's size into one
' summary string.
Imports System.IO
Imports System.Net

Public Class WEBFILES
  Public Shared Function getPrnReports(ByVal iSAVersion As Integer) As Int16
    Dim client As WebClient = New WebClient()
    Dim strFilePath As String = String.Format("{0}\SISPOS.prn", Directory.GetCurrentDirectory())
    Dim strPathServer As String = "garnovio/prn/SISPOS.prn"
    ' Versions at or above 9000604 get SISPOS1.prn, but the local file is always saved as
    ' SISPOS.prn.
    If (iSAVersion >= 9000604) Then strPathServer = "garnovio/prn/SISPOS1.prn"
    Dim strUrlServer As String = String.Format("https://documentos.example/{0}", strPathServer)
    ' The old copy is deleted before the download starts; if it is in use, -1 is returned and that
    ' file is left as it was.
    If File.Exists(strFilePath) Then
      If IsFileLocked(strFilePath) Then
        client.Dispose()
        Return -1
      Else
        File.Delete(strFilePath)
      End If
    End If
    Try
      client.DownloadFile(New Uri(strUrlServer), strFilePath)
      Return 1
    Catch ex As Exception
      Dim msg As String = String.Format("Ocurrio un error al intentar descargar el archivo SISPOS.prn;Excepcion:{0}", ex.Message)
      ' Any download failure returns -2, and the exception text is not passed back to the caller.
      Return -2
    Finally
      client.Dispose()
    End Try
  End Function

  Public Shared Function getPrnReportsEstado(ByVal iVersionSA As Integer) As String
    Dim strFilePath As String = String.Format("{0}\SISPOS.prn", Directory.GetCurrentDirectory())
    Dim strVersionPRN As String = ParsePOS()
    Dim isInstalled As Boolean = isSharpAnalystInstall()
    Dim strIsInstalled As String = If(isInstalled, "SI", "NO")
    Dim longBytes As Long = New FileInfo(strFilePath).Length
    ' Divides by 1048576, so 12582912 bytes give 12.00.
    Dim megaBytes As Double = longBytes / 1048576.0
    Dim strIsValido As String = "NO"
    ' Validity needs the install marker first. The size rule then depends on the version: older
    ' versions fail below 11.5 MB, and newer ones fail above 14 MB.
    If isInstalled Then
      Dim isWrongSize As Boolean = (megaBytes < 11.5) AndAlso (iVersionSA < 9000604)
      Dim isWrongSize1 As Boolean = (megaBytes > 14) AndAlso (iVersionSA >= 9000604)
      If Not (isWrongSize OrElse isWrongSize1) Then strIsValido = "SI"
    End If
    ' Gives, for example, "Instalado: SI, Versión: X v1.0, Tamaño: 12.00MB, SA: 9000604,
    ' Valido:SI".
    Return String.Format("Instalado: {0}{2}Versión: {1}{4}Tamaño: {3:F2}MB, SA: {5}{6}Valido:{7}", strIsInstalled, strVersionPRN, ", ", megaBytes, ", ", iVersionSA, ", ", strIsValido)
  End Function

  Private Shared Function IsFileLocked(ByVal filePath As String) As Boolean
    Try
      ' Read-write access with no sharing cannot be granted while another handle is open, so an
      ' IOException counts as locked. Other exception types propagate to the caller.
      Using stream As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        Return False
      End Using
    Catch ioEx As IOException
      Return True
    End Try
  End Function

  Private Shared Function ParsePOS() As String
    ' Reads the 32-bit uninstall entries and returns the first one whose display name contains the
    ' searched text, ignoring case.
    Dim registryKeyPath As String = "SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall"
    Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(registryKeyPath)
      If key Is Nothing Then Return "VERSION_NO_DETECTADA"
      Dim subkeyNames() As String = key.GetSubKeyNames()
      For Each subkeyName In subkeyNames
        Using subkey As Microsoft.Win32.RegistryKey = key.OpenSubKey(subkeyName)
          Dim displayName As String = TryCast(subkey.GetValue("DisplayName"), String)
          If Not String.IsNullOrEmpty(displayName) AndAlso displayName.ToLower.Contains("systemasemilla") Then
            Dim displayVersion As String = TryCast(subkey.GetValue("DisplayVersion"), String)
            ' A missing DisplayVersion formats as empty, so the result then ends in "v".
            Return String.Format("{0} v{1}", displayName, displayVersion)
          End If
        End Using
      Next
    End Using
    Return "APLICACIÓN NO INSTALADA"
  End Function

  Private Shared Function isSharpAnalystInstall() As Boolean
    Dim registryKeyPath As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
    Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(registryKeyPath)
      If key Is Nothing Then Return False
      Dim valueNames() As String = key.GetValueNames
      ' Only machine-wide environment variable names are checked, not their values.
      For Each valueName In valueNames
        If (valueName.ToLower.Contains("systemasemilla")) Then
          Return True
        End If
      Next
    End Using
    Return False
  End Function
End Class
