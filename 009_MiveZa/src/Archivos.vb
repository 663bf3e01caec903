Imports System.IO
Imports GemBox.Pdf

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Net
Imports App

''' <summary>
''' Result of getDateAppInfoHF: Actualizar is True only when the remote date is newer than the local
''' file's timestamp, and Fecha carries the remote date.
''' </summary>
Public Class cURLFecha
    Public Property Actualizar As Boolean
    Public Property Fecha As DateTime
End Class
Public Class Archivos
    ''' <summary>
    ''' Connection settings used only by ObtenerArchivosEnFTP; they are loaded once, when the class
    ''' is first used.
    ''' </summary>
    Private Shared sFTP_Path As String = EmbeddedStrings.ReadString(4476)
    Private Shared sFTP_User As String = EmbeddedStrings.ReadString(4539)
    Private Shared sFTP_Pass As String = EmbeddedStrings.ReadString(4592)
    ''' <summary>
    ''' Zips each listed file into OutputFilePath and returns True only if the archive exists
    ''' afterwards; any failure is written to the console and yields False.
    ''' </summary>
    Public Shared Function Comprimir(lArchivos As List(Of String), OutputFilePath As String, Optional CompressionLevel As Integer = 9) As Boolean
        Try
            Using zipStream As New ZipOutputStream(File.Create(OutputFilePath))

                zipStream.SetLevel(CompressionLevel)
                'Buffer size - size of the read and write buffer
                Const bufferSize As Integer = 4096
                Dim buffer(bufferSize - 1) As Byte

                For Each strFilePath As String In lArchivos
                    ' Entries are named by file name alone, so folder structure is not kept in the
                    ' archive, and every entry is stamped with the current time.
                    Dim entry As New ZipEntry(Path.GetFileName(strFilePath))
                    entry.DateTime = DateTime.Now

                    zipStream.PutNextEntry(entry)

                    Using fs = File.OpenRead(strFilePath)
                        Dim sourceBytes As Integer

                        ' Copies the file in 4096-byte blocks until Read returns 0; a 10000-byte
                        ' file is written as 4096, 4096, 1808 and then a harmless zero-length
                        ' write.
                        Do
                            sourceBytes = fs.Read(buffer, 0, buffer.Length)
                            'Write the block to the ZipOutputStream
                            zipStream.Write(buffer, 0, sourceBytes)
                        Loop While sourceBytes > 0
                    End Using
                Next

                ' Finish writes the archive's central directory; the file existence check below
                ' runs only after the archive is complete.
                zipStream.Finish()
                zipStream.Close()
                Console.WriteLine(EmbeddedStrings.ReadString(3419))
                Return My.Computer.FileSystem.GetFileInfo(OutputFilePath).Exists
            End Using
        Catch ex As Exception
            Console.WriteLine(EmbeddedStrings.ReadString(3478), ex)
        End Try
        ' Reached only when an exception was caught above.
        Return False
    End Function
    Public Shared Function getDateAppInfoHF() As cURLFecha
        ' 1979-01-02 is the fallback date, so when no remote info is returned the result has
        ' Actualizar False and that fixed date.
        Dim dtHFWeb As New Date(1979, 1, 2)
        Dim ArchivoGuardadoLocal As New Date(1979, 1, 2)
        Dim rutaGuardadoLocal As String = Application.StartupPath & EmbeddedStrings.ReadString(3541)
        Dim archivoLocal As String = Application.ProductName & EmbeddedStrings.ReadString(3544)

        Dim Url As New cURLFecha With {
            .Actualizar = False,
            .Fecha = New Date(1979, 1, 2)
        }

        Dim oInfoHF = ObtenerInfoHF()

        If Not IsNothing(oInfoHF) Then
            dtHFWeb = oInfoHF.Fecha

            ' The local file's timestamp is converted to UTC and then into the configured time
            ' zone, so it can be compared with the remote date.
            ArchivoGuardadoLocal = TimeZoneInfo.ConvertTimeFromUtc(FileDateTime(rutaGuardadoLocal + archivoLocal).ToUniversalTime(), TimeZoneInfo.FindSystemTimeZoneById(EmbeddedStrings.ReadString(3553)))
            Url.Fecha = oInfoHF.Fecha
            ' The comparison is strictly greater-than, so equal timestamps do not request an
            ' update.
            If dtHFWeb > ArchivoGuardadoLocal Then
                Url.Actualizar = True
            End If
        End If

        Return Url
    End Function
    Private Shared Function ObtenerInfoHF() As cInfoHF
        ' The infoURL_HF app setting wins when present; the embedded default is used only when the
        ' setting is missing (Nothing).
        Dim sUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("infoURL_HF"), EmbeddedStrings.ReadString(3588))
        Dim retorno = TalteRex.Funciones.Url.Objeto(Of MiveZa.cInfoHF)(sUrl)
        Return retorno
    End Function
    ''' <summary>
    ''' Downloads each file named in the remote info from urlDirectorio into sDirectorioLocal,
    ''' skipping names that already exist locally.
    ''' </summary>
    Public Shared Sub BajarArchivosDesdeURL(urlDirectorio As String, sDirectorioLocal As String)
        Using wClient As New WebClient()
        Try
            If Not Directory.Exists(sDirectorioLocal) Then Dim result As DirectoryInfo = Directory.CreateDirectory(sDirectorioLocal)
            ' The file list comes from the remote info, not from a listing of urlDirectorio.
            Dim lArchivos = ObtenerArchivosInfoHF()
            For Each sArchivoFtp In lArchivos
                Dim sArchivo = Path.GetFileName(sArchivoFtp)
                Dim source = String.Format(EmbeddedStrings.ReadString(3729), urlDirectorio, sArchivo)
                Dim destination = Path.Combine(sDirectorioLocal, sArchivo)
                If Not File.Exists(destination) Then
                    wClient.DownloadFile(source, destination)
                End If
            Next
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(3744), urlDirectorio, ex.Message))
        End Try
        End Using
    End Sub
    ''' <summary>
    ''' Always replaces the local copy: the existing file is deleted first, so the File.Exists check
    ''' below passes and a fresh download is attempted.
    ''' </summary>
    Public Shared Sub BajarArchivoDesdeURL(sNombreArchivo As String, urlArchivo As String, sDirectorioLocal As String)
        Using wClient As New WebClient()
        Try
            '  CONSULTAMOS SI EXISTE TEMPORARIO Y LO BORRAMOS PARA QUE SE DESCARGUE NUEVAMENTE
            Dim archivoLocal = Path.Combine(sDirectorioLocal, sNombreArchivo)
            If File.Exists(archivoLocal) Then
                File.Delete(archivoLocal)
            End If

            ' CREAMOS EL DIRECTORIO DE DESTINO
            If Not Directory.Exists(sDirectorioLocal) Then Directory.CreateDirectory(sDirectorioLocal)
            ' Remote address is urlArchivo, then an embedded separator, then the file name.
            Dim sArchivoURL = (urlArchivo + EmbeddedStrings.ReadString(3833) + sNombreArchivo)
            If Not File.Exists(archivoLocal) Then
                wClient.DownloadFile(sArchivoURL, archivoLocal)
            End If
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(3744), urlArchivo, ex.Message))
        End Try
        End Using
    End Sub
    ''' <summary>
    ''' Deletes only files directly in the folder; subfolders are left alone, and a failed delete
    ''' throws to the caller.
    ''' </summary>
    Public Shared Sub EliminarArchivosLocales(ByVal sDirectorioLocal As String)
        If Directory.Exists(sDirectorioLocal) Then
            Dim pActualizar = Directory.GetFiles(sDirectorioLocal).ToList()
            pActualizar.ForEach(Sub(sArchivo) File.Delete(sArchivo))
            SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(3836))
        Else
            SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(3966))
        End If
    End Sub
    ''' <summary>
    ''' Returns the file list carried by the remote info object from ObtenerInfoHF.
    ''' </summary>
    Public Shared Function ObtenerArchivosInfoHF() As List(Of String)
        Dim oInfoHF = ObtenerInfoHF()
        Return oInfoHF.lArchivos
    End Function
    ''' <summary>
    ''' Lists a remote directory, adding one entry per response line.
    ''' </summary>
    Public Shared Function ObtenerArchivosEnFTP() As List(Of String)
        Dim lArchivos As New List(Of String)
        Try
            Dim request As FtpWebRequest = WebRequest.Create(sFTP_Path)
            request.Credentials = New NetworkCredential(sFTP_User, sFTP_Pass)
            request.Method = EmbeddedStrings.ReadString(4085)
            Using response As FtpWebResponse = request.GetResponse()
                Using streamReader As StreamReader = New StreamReader(response.GetResponseStream())
                    While Not streamReader.EndOfStream
                        lArchivos.Add(streamReader.ReadLine())
                    End While
                End Using
            End Using
        Catch ex As Exception
            ' On failure, the lines read so far are still filtered and returned, so the caller
            ' gets a possibly empty list rather than an exception.
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(4094), ex.Message))
        End Try

        ' Keeps only lines longer than 4 characters: "a.db" is dropped and "ab.db" is kept.
        Return lArchivos.Where(Function(sLinea) sLinea.Length > 4).ToList()
    End Function

    ''' <summary>
    ''' Prints a PDF with GemBox.Pdf to the named printer; a missing file is logged and any
    ''' exception gives False.
    ''' </summary>
    Public Shared Function toPrint(sPrinterName As String, sArchivo As String) As Boolean
        Try

            If File.Exists(sArchivo) Then
                ' The license is set on every call, before the document is loaded.
                ComponentInfo.SetLicense(EmbeddedStrings.ReadString(4217))
                Using document = PdfDocument.Load(sArchivo)
                    document.Print(sPrinterName)
                End Using
                Return True
            Else
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(4250), sArchivo))
                Return False
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
            Return False
        End Try
    End Function
    Public Shared Function toScreen(sArchivo As String) As Boolean
        Try
            If File.Exists(sArchivo) Then
                ' Opens the file with the program the system associates with it; True means the
                ' launch was requested, not that it succeeded.
                System.Diagnostics.Process.Start(sArchivo)
                Return True
            Else
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(4250), sArchivo))
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads a whole file into memory, returning Nothing when the file is missing or reading fails.
    ''' </summary>
    Public Shared Function toByte(sArchivo As String) As Byte()
        Dim Bytes As Byte()
        Dim fInfo = My.Computer.FileSystem.GetFileInfo(sArchivo)
        If fInfo.Exists Then
            Try
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(4299), sArchivo))
                Using lector = New BinaryReader(fInfo.OpenRead())
                    ' CInt throws for files larger than Integer.MaxValue bytes; that is caught
                    ' below and gives Nothing.
                    Bytes = lector.ReadBytes(CInt(fInfo.Length))
                End Using
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(4354), ex.Message))
                Return Nothing
            End Try
        Else
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(4415), sArchivo))
            Return Nothing
        End If
        Return Bytes
    End Function
    Public Shared Function toFiles(sArchivo As String, b64str As String) As Boolean
        ' Decoding runs first, so invalid Base64 throws before any existing file is touched.
        Dim DataBytes = System.Convert.FromBase64String(b64str)
        If My.Computer.FileSystem.GetFileInfo(sArchivo).Exists Then
            ' Removing the old file first lets FileMode.CreateNew succeed instead of failing on an
            ' existing path.
            My.Computer.FileSystem.GetFileInfo(sArchivo).Delete()
        End If
        Dim fs = New FileStream(sArchivo, FileMode.CreateNew)
        fs.Write(DataBytes, 0, DataBytes.Length)
        fs.Close()
        Return My.Computer.FileSystem.GetFileInfo(sArchivo).Exists
    End Function

End Class
