Imports Newtonsoft.Json

Namespace Licensing
''' <summary>
''' Shared helpers for the licensing code: clipboard, build stamp, single-instance check, FTP update
''' and file download, text-file output, IP lookup, memory trimming and a compressed string format.
''' Methods that catch exceptions report failures through Database.WriteLog or return fallback
''' values instead of rethrowing.
''' </summary>
Module UtilityModule

    ''' <summary>
    ''' Passing False for useUserOverride keeps the formats fixed at the culture's defaults, so the
    ''' user's regional settings cannot change how numbers are parsed or printed.
    ''' </summary>
    Public InvariantNumberFormat As Globalization.NumberFormatInfo = New Globalization.CultureInfo(&H40A, False).NumberFormat
    Public InvariantDateFormat As Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo(&H40A, False).DateTimeFormat
    Public DefaultText1 As String = "dd/MM/yyyy"
    ''' <summary>
    ''' Unlike the HH used in CheckForUpdate, hh is a 12-hour hour and this pattern has no AM/PM
    ''' marker.
    ''' </summary>
    Public DefaultText2 As String = "dd/MM/yyyy  hh:mm"
    Public DefaultText3 As String = "CRC"
    Public DefaultText4 As String = "00"

    ' DLL PROCESS WORKING SET SIZE
    Private WithEvents myWebClientDLL As New System.Net.WebClient
    'Declares SetProcessWorkingSetSize as an entry from KERNEL32.DLL.
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" Alias "SetProcessWorkingSetSize" (ByVal processHandle As IntPtr, ByVal minimumSize As Int32, ByVal maximumSize As Int32) As Boolean

    ''' <summary>
    ''' A Nothing argument also counts as equal to "" in VB, so both cases are skipped.
    ''' Clipboard.SetText rejects empty text, and any other clipboard failure is swallowed.
    ''' </summary>
    Sub CopyToClipboard(ByVal text As String)
        Try
            If text <> "" Then
                My.Computer.Clipboard.SetText(text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The version's Build is read as a day count from the base date, and MinorRevision as half the
    ''' seconds since midnight. For example, Build 10 adds ten days, and MinorRevision 1800 adds
    ''' 3600 seconds, one hour.
    ''' </summary>
    Function GetBuildDate() As String
        Dim version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        Dim baseDate As New DateTime(2000, 1, 1)
        baseDate = baseDate.AddDays(version.Build)
        Dim buildDate As DateTime = baseDate.AddSeconds(version.MinorRevision * 2)
        ' The build moment is shifted by the daylight delta when it falls inside that year's
        ' daylight-saving window.
        Dim daylight = TimeZone.CurrentTimeZone.GetDaylightChanges(buildDate.Year)
        If daylight.Start <= buildDate AndAlso buildDate < daylight.End Then
            buildDate += daylight.Delta
        End If
        Return String.Format("{0} {1:yyyy.MM.dd} {2} {3}  Beta .NET", AppGlobals._printFolder, buildDate,
                             AppGlobals._sessionStart, AppGlobals._sessionId)
    End Function

    ''' <summary>
    ''' Logs the session id of every process that shares the current process name, including this
    ''' one, before deciding.
    ''' </summary>
    Function HasOtherInstance() As Boolean
        Dim lastProcs() As Process = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)

        Dim anProc As Process
        For Each anProc In lastProcs
            Database.WriteLog(String.Format("app open {0}", anProc.SessionId.ToString), 1, True)
        Next

        HasOtherInstance = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName).Length > 1
        ' This second assignment decides the result: an upper bound above 0 means at least two
        ' processes share the name.
        HasOtherInstance = System.Diagnostics.Process.GetProcessesByName(Diagnostics.Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0
    End Function

    Sub StartApplication()
        Dim processId As Integer
        ' The startup path is wrapped in quotes so that a folder with spaces reaches the launched
        ' program as one argument.
        processId = Interaction.Shell("CTaskManager.exe """ & Application.StartupPath & """", AppWinStyle.NormalFocus)
    End Sub
    'web request
    Function DownloadPageText(ByVal url As String) As String
        ' Create a request for the URL.
        Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
        ' Failures are not caught here. Exceptions from GetResponse or reading the stream reach
        ' the caller, and both Using blocks dispose the response and reader on every path.
        request.ContentType = "application/x-www-form-urlencoded"
        ' Get the response
        Using response As System.Net.HttpWebResponse = request.GetResponse
            Dim dataStream As IO.Stream = response.GetResponseStream
            ' Open the stream using a StreamReader for easy access.
            Using reader As New IO.StreamReader(dataStream)
                ' Read the content.
                Return reader.ReadToEnd
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns a two-element array: {"0", ""} when no newer build exists, or {"1", remote
    ''' timestamp} when the remote exe is newer than the local one.
    ''' </summary>
    Function CheckForUpdate(Optional ByVal approvedOnly As Boolean = False) As String()

        Dim ftpUrl As String = "ftp://209.250.232.228/"

        If approvedOnly = False Then
            ftpUrl = ftpUrl + ""
        Else
            ' approvedOnly compares against the copy in a subfolder instead of the root folder.
            ftpUrl = ftpUrl + "Aprobados/"
        End If


        Dim ftpUser As String = "myftp"
        Dim ftpPassword As String = "myfileFTP@F3DC"
        Dim remoteDate As DateTime = New DateTime(1979, 1, 2)
        Dim localDate As DateTime = New DateTime(1979, 1, 2)
        Dim appFolder As String = System.Windows.Forms.Application.StartupPath & "\"
        Dim exeName As String = System.Windows.Forms.Application.ProductName & ".exe"
        localDate = FileDateTime(appFolder & exeName)
        ' A failed lookup returns the same fallback date as the initial value here. In that case
        ' the comparison reports an update only if the local file is older than that date.
        remoteDate = GetFtpFileDate(ftpUrl & exeName, ftpUser, ftpPassword)
        Dim result As String() = {0, ""}
        If localDate < remoteDate Then
            result = {1, remoteDate.ToString("dd/MM/yyyy HH:mm")}
        End If
        Return result
    End Function
    ''Version FTP
    Private Function GetFtpFileDate(ByVal fileUrl As String, ByVal userName As String, ByVal password As String) As Date
        Dim request As System.Net.FtpWebRequest = System.Net.WebRequest.Create(New Uri(fileUrl))
        request.Credentials = New System.Net.NetworkCredential(userName, password)
        request.Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp
        ' UsePassive False switches the transfer to active FTP mode.
        request.UsePassive = False
        Try
            Using response As System.Net.FtpWebResponse = request.GetResponse

                GetFtpFileDate = response.LastModified
            End Using

        Catch ex As Exception
            ' Any failure (connection, login, missing file) returns this fixed fallback date
            ' instead of throwing.
            GetFtpFileDate = New DateTime(1979, 1, 2)
        End Try

    End Function
    ' carga un archivo de server
    Public Sub DownloadFileIfMissing(ByVal fileName As String)
        ' The download runs only when the file is not already beside the executable. An existing
        ' copy is never refreshed.
        Dim dbArchivoDestino As String = Application.StartupPath & "\" & fileName

        Dim ftpUrl As String = "ftp://209.250.232.228/" & fileName
        If Not IO.File.Exists(dbArchivoDestino) Then

            Try
                ' myWebClientDLL is shared with ReplaceDownloadedFile. WebClient does not allow
                ' overlapping operations, so these downloads must not run at the same time.
                myWebClientDLL.DownloadFile(New Uri(ftpUrl), dbArchivoDestino)
            Catch ex As Exception
                Database.WriteLog("error download file " & fileName, 1, True)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Unlike DownloadFileIfMissing, the target is the DLL subfolder of the current directory,
    ''' which may differ from the startup path.
    ''' </summary>
    Public Sub ReplaceDownloadedFile(ByVal fileName As String)
        Dim currentFolder As String = String.Format("{0}", System.IO.Directory.GetCurrentDirectory)
        Dim localPath As String = String.Format("{0}/DLL/{1}", currentFolder, fileName)
        Dim ftpUrl As String = String.Format("ftp://209.250.232.228/{0}", fileName)
        Try
            ' Downloading to a .tmp file first means the existing file is removed only after a
            ' complete download succeeds.
            myWebClientDLL.DownloadFile(New Uri(ftpUrl), localPath & ".tmp")
            If IO.File.Exists(localPath) Then
                IO.File.Delete(localPath)
            End If
            ' File.Move throws if the destination exists, which is why the old file is deleted
            ' first.
            IO.File.Move(localPath & ".tmp", localPath)
        Catch ex As Exception

            Database.WriteLog(String.Format("error al DLL {0} server.", fileName), 1, True)
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites fileName.txt in the startup folder with a single line. Exceptions are not caught
    ''' and reach the caller.
    ''' </summary>
    Sub WriteTextFile(ByVal text As String, ByVal fileName As String)
        Dim filePath As String = Application.StartupPath & "\" & fileName & ".txt"
        Dim writer As System.IO.StreamWriter
        writer = New System.IO.StreamWriter(filePath) 'Nombre del archivo
        writer.WriteLine(text)  'se escribe la cadena en la linea 1
        writer.Flush() 'para que la cadena se escriba en el archivo de inmediato
        writer.Close()
    End Sub
    Function SplitLines(ByVal text As String) As List(Of String)
        ' Separators are CRLF, ";" and ",". Empty entries are kept, so "a;;b" gives "a", "", "b",
        ' and an empty input gives one empty string.
        Return New List(Of String)(text.Split({vbCrLf, ";", ","}, StringSplitOptions.None))
    End Function
    Sub WriteLogFile(ByVal text As String, ByVal fileName As String, Optional ByVal useStartupPath As Boolean = True)
        Try
            Dim filePath As String = String.Format("{0}\{1}.txt", Application.StartupPath, fileName)
            ' With useStartupPath False the name is used as given, so a relative name resolves
            ' against the current directory.
            If useStartupPath = False Then filePath = fileName & ".txt"
            Dim writer As System.IO.StreamWriter
            writer = New System.IO.StreamWriter(filePath)
            'se escribe la cadena en la primera linea
            writer.WriteLine(text)

            'para que la cadena se escriba en el archivo de inmediato
            writer.Flush()
            writer.Close()
        Catch ex As Exception
            Database.WriteLog(String.Format("error al imprimir en archivo {1}: {0}", ex.Message, ex.StackTrace), 1, True)
            ' After logging, a failure is also shown to the user in a message box titled with the
            ' log folder.
            MsgBox(ex.Message, vbOKOnly, AppGlobals._logFolder & " .::System Crash Report::.")
        End Try

    End Sub
    'geolocalizar ip
    Function GetIpLocation(Optional ByVal detailed As Boolean = True) As Object

        ' The default is returned unchanged whenever the request or parsing fails.
        Dim location As String = If(detailed = False, "UnCavedExtra", "UnCaved")
        Try
            Dim client As New Net.WebClient

            client.Headers.Add("User-Agent", "Only a test!")

            Dim json As String
            json = client.DownloadString("http://ip-api.com/json")

            Dim Objip As IpLookupResult
            Objip = JsonConvert.DeserializeObject(Of IpLookupResult)(json)

            ' Parentheses, spaces, dots, commas and underscores are stripped from the ISP, so the
            ' only underscores left are the two separators. For example, ISP "Foo Net (A.B)"
            ' becomes "FooNetAB".
            location = Objip.countryCode & "_" & Objip.query & "_" & Objip.Isp.Replace("(", "").Replace(")", "").Replace(" ", "").Replace(".", "").Replace(",", "").Replace("_", "")
            If detailed = False Then
                ' The short form collapses the result to two values: "CO" for that country code
                ' and "CA" for all others.
                location = If(Objip.countryCode = "CO", "CO", "CA")
            End If
        Catch ex As Exception
            Database.WriteLog("connection u_u!!!!", 1, True)
        End Try

        Return location
    End Function

    ''usr key
    Sub DeleteFileIfExists(ByVal filePath As String)
        If IO.File.Exists(filePath) Then
            My.Computer.FileSystem.DeleteFile(filePath)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites vueltas.txt in the startup folder with just the number on its first line.
    ''' </summary>
    Sub SaveCountToFile(ByVal count As Integer)
        Dim filePath As String = Application.StartupPath & "\vueltas.txt"
        Dim writer As System.IO.StreamWriter

        writer = New System.IO.StreamWriter(filePath) 'Nombre del archivo

        writer.WriteLine(count)  'se escribe la cadena en la linea 1

        writer.Flush() 'para que la cadena se escriba en el archivo de inmediato

        writer.Close()
    End Sub

    'FTP Functions
    Sub UploadFileSafely(ByVal localFolder As String, ByVal fileName As String, ByVal remoteUrl As String, ByVal userName As String, ByVal password As String)
        Try
            ' Failures are logged twice, first the bare message and then the message with its
            ' stack trace.
            My.Computer.Network.UploadFile(localFolder & "\" & fileName, remoteUrl & "/" & fileName, userName, password)
        Catch ex As Exception
            Database.WriteLog(ex.Message, 1, True)
            Database.WriteLog(String.Format("Error al subir archivo: {0}. STACKTRACE: {1}", ex.Message, ex.StackTrace), 1, True)
        End Try
    End Sub
    Sub DownloadFileSafely(ByVal localFolder As String, ByVal fileName As String, ByVal remoteUrl As String, ByVal userName As String, ByVal password As String)
        Try
            ' My.Computer.Network.DownloadFile without an overwrite flag throws when the target
            ' exists, so any old copy is removed first.
            DeleteFileIfExists(localFolder & "\" & fileName)
            My.Computer.Network.DownloadFile(remoteUrl & "\" & fileName, localFolder & "\" & fileName, userName, password)
        Catch ex As Exception
            Database.WriteLog(ex.Message, 1, True)
        End Try
    End Sub


    Sub OpenFileWithArguments(ByVal workingFolder As String, ByVal fileName As String, Optional ByRef arguments As String = "")
        Try
            ' The existence check joins folder and name, but the launch gives only the name with
            ' WorkingDirectory set. With UseShellExecute True, the shell looks for the file in
            ' that directory.
            Dim fileExists = System.IO.File.Exists(String.Concat(workingFolder, "\", fileName))
            If fileExists Then
                Dim proc As Process = New Process()

                With proc.StartInfo
                    .Arguments = arguments
                    .UseShellExecute = True
                    .WorkingDirectory = workingFolder
                    .FileName = fileName
                End With

                Dim pResult = proc.Start()
                ' Close and Dispose release only this Process object. The started program keeps
                ' running, and any exception, including a failed start, is swallowed.
                proc.Close()
                proc.Dispose()
            Else
                MsgBox("No se encontro el objecto: " & workingFolder & "\" & fileName & " en la ruta del sistema.")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' Libera la memoria de la aplicacion
    Sub TrimProcessMemory()
        ' Passing -1 for both sizes asks Windows to remove as many pages as possible from the
        ' working set. Errors are ignored.
        Try
            'Obtiene el proceso actual .Net
            Dim proceso As Process = Process.GetCurrentProcess()
            'Libera la memoria
            SetProcessWorkingSetSize(proceso.Handle, -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Output layout before Base64: four bytes holding the UTF-16 byte count of the text (machine
    ''' byte order from BitConverter), then the gzip data. For example, "ab" is 4 UTF-16 bytes, so
    ''' the prefix holds 4.
    ''' </summary>
    Public Function CompressString(ByVal text As String) As String

        Dim textBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(text) 'Take all the text into a Byte() object

        Dim compressedStream As New IO.MemoryStream 'Store the compressed Byte()s in RAM, rather than in a FileStream

        'Start a stream to compress the data
        Using gzip As New IO.Compression.GZipStream(compressedStream, IO.Compression.CompressionMode.Compress, True)
            gzip.Write(textBytes, 0, textBytes.Length) 'Send all compressed Byte()s to the memory stream
        End Using

        compressedStream.Position = 0 'Set the memory stream back to the beginning so that we can use it

        Dim tempStream As New IO.MemoryStream ' Create a temporary MemoryStream used to make a value

        Dim buffer(0 To CInt(compressedStream.Length - 1)) As Byte ' Declare a Byte() used just for the reading of the memory stream
        Dim readCount As Integer = compressedStream.Read(buffer, 0, buffer.Length) ' Read the memory stream

        ' The upper bound buffer.Length + 3 gives buffer.Length + 4 elements, exactly room for the
        ' 4-byte prefix.
        Dim result(0 To buffer.Length + 3) As Byte ' Declare a Byte() that is 4 larger than the size of the memory stream
        System.Buffer.BlockCopy(buffer, 0, result, 4, buffer.Length) 'Copy the memory stream Byte() to leave 4 bytes before the memory stream Byte()
        System.Buffer.BlockCopy(BitConverter.GetBytes(textBytes.Length), 0, result, 0, 4) 'Encode the text length into the first four bytes
        'We need to know the length of the original text becuase the garbage values at the end of the decompressed Byte() stream cause parsing errors

        Return Convert.ToBase64String(result)

    End Function

    ''' <summary>
    ''' Reverses CompressString and needs input in that exact layout. An empty original has a prefix
    ''' of 0, which produces an empty buffer and returns "".
    ''' </summary>
    Public Function DecompressString(ByVal compressedText As String) As String
        Dim data As Byte() = Convert.FromBase64String(compressedText)

        Dim dataStream As New IO.MemoryStream

        Using dataStream
            Dim textLength As Integer = BitConverter.ToInt32(data, 0)
            ' Only the gzip data after the 4-byte prefix goes into the stream. Position is then
            ' reset so decompression starts at its first byte.
            dataStream.Write(data, 4, data.Length - 4)
            Dim buffer(0 To textLength - 1) As Byte
            Dim readCount As Integer
            dataStream.Position = 0
            Using gzip As New IO.Compression.GZipStream(dataStream, IO.Compression.CompressionMode.Decompress)
                Dim offset As Integer = 0
                Do
                    ' Read can return fewer bytes than requested, so the loop continues until the
                    ' buffer holds textLength bytes or the stream ends.
                    readCount = gzip.Read(buffer, offset, buffer.Length - offset)
                    offset += readCount
                Loop While readCount > 0 AndAlso offset < buffer.Length
            End Using
            Return System.Text.Encoding.Unicode.GetString(buffer, 0, buffer.Length)
        End Using
    End Function

    ''' <summary>
    ''' Json.NET matches JSON keys to these properties case-insensitively, so "Isp" binds the
    ''' lowercase isp field of the response.
    ''' </summary>
    Public Class IpLookupResult
        Public Property countryCode As String
        Public Property Isp As String
        Public Property query As String
    End Class

End Module
End Namespace
