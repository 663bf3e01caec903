Imports System.Net
Imports System.IO
Imports System.Web.Script.Serialization
Imports System.Linq

''' <summary>
''' Shared helpers that read update info from a web address, compare the local TotalAppHF.exe
''' timestamp with the copy on the FTP server, and download or clear update files.
''' </summary>
Public Class Archivos
    ''' <summary>
    ''' Each address comes from the app config. The two-argument If falls back to the built-in
    ''' default only when the key is missing (Nothing).
    ''' </summary>
    Private Shared infoURL_HF As String = If(System.Configuration.ConfigurationManager.AppSettings("infoURL_HF"), "http://updates.example/actualizador/info.json")
    Private Shared FTP_Server_String As String = If(System.Configuration.ConfigurationManager.AppSettings("FTP_Server_String"), "ftp://203.0.113.10/Ventas/TOTALAPP_SETUP/")
    Private Shared UserName As String = "<FTP_USER>"
    Private Shared Password As String = "<FTP_PASSWORD>"

    ''' <summary>
    ''' An empty reply from getUrlJson, which is what any request failure produces, leaves the
    ''' default object whose only value is sMensaje "Sin Revisión". Otherwise the JSON is
    ''' deserialized and FechaHF is stamped from the local executable.
    ''' </summary>
    Public Shared Function getInfoHF() As cInfoHF
        Dim json As String

        json = getUrlJson(infoURL_HF)
        Dim cInfoHfResult As New cInfoHF With {.sMensaje = "Sin Revisión"}
        If json.Length > 0 Then
            Dim javaScriptSerializer As New JavaScriptSerializer()
            cInfoHfResult = javaScriptSerializer.Deserialize(Of cInfoHF)(json)
            ' FileDateTime gives local time. Converting it to UTC first lets ConvertTimeFromUtc
            ' express it in the named zone whatever zone the machine uses.
            cInfoHfResult.FechaHF = TimeZoneInfo.ConvertTimeFromUtc(FileDateTime(Application.StartupPath + "\TotalAppHF.exe").ToUniversalTime(), TimeZoneInfo.FindSystemTimeZoneById("Venezuela Standard Time"))
        End If

        Return cInfoHfResult
    End Function

    ''' <summary>
    ''' The local directory is created if needed. Each listed entry is then fetched from
    ''' urlDirectorio + "/" + its bare file name. An empty list only creates the directory. The
    ''' first failed download propagates to the caller, and the remaining files are not fetched.
    ''' </summary>
    Public Shared Sub BajarArchivosDesdeURL(urlDirectorio As String, sDirectorioLocal As String, lArchivos As List(Of String))
        Using webClient As New WebClient

        Try
            If Not Directory.Exists(sDirectorioLocal) Then
                Dim dirInfo As DirectoryInfo = Directory.CreateDirectory(sDirectorioLocal)
            End If

            For Each archivo As String In lArchivos
                ' GetFileName drops any directory part, so "sub/app.dll" and "app.dll" both become
                ' "app.dll" locally and in the URL.
                Dim sNombreArchivo As String = Path.GetFileName(archivo)
                Dim sQueryURL As String = String.Format("{0}/{1}", urlDirectorio, sNombreArchivo)
                Dim sCamino_y_Archivo As String = Path.Combine(sDirectorioLocal, sNombreArchivo)

                'Borrar archivo si existe
                If File.Exists(sCamino_y_Archivo) Then File.Delete(sCamino_y_Archivo)

                If Not File.Exists(sCamino_y_Archivo) Then
                    webClient.DownloadFile(sQueryURL, sCamino_y_Archivo)
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
        End Using
    End Sub

    ''' <summary>
    ''' Only files directly in the directory are deleted; subdirectories stay. A missing directory
    ''' does nothing.
    ''' </summary>
    Public Shared Sub EliminarArchivosLocales(sDirectorioLocal As String)
        If Directory.Exists(sDirectorioLocal) Then
            Dim lArchivos As List(Of String) = Directory.GetFiles(sDirectorioLocal).ToList
            lArchivos.ForEach(Sub(f As String)
                                  File.Delete(f)
                              End Sub)
        Else
            Return
        End If
    End Sub

    'CONSULTA SOLICITUD WEB
    Public Shared Function getUrlJson(url As String) As String
        ' Returns the whole response body as text. Any exception yields an empty string, which
        ' getInfoHF reads as "no information".
        Dim pageRequest As WebRequest, pageResponse As WebResponse

        Try
            pageRequest = WebRequest.Create(url)
            pageResponse = pageRequest.GetResponse()

            Using Answer As StreamReader = New StreamReader(pageResponse.GetResponseStream())
                Return Answer.ReadToEnd()
            End Using
        Catch ex As Exception
            Dim sMsg As String = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Actualizar is True only when the FTP timestamp is strictly later than the local file's time,
    ''' and then Fecha carries that FTP time. Because getFTPDateTime returns the fallback date on
    ''' failure, an unreachable server never triggers an update.
    ''' </summary>
    Public Shared Function getDateAppFTP() As cFtpFecha
        Dim dFechaFTP, dFechaLocal As Date
        Dim sFilePath As String
        Dim sFileName As String

        dFechaFTP = New Date(1979, 1, 2)
        dFechaLocal = New Date(1979, 1, 2)

        sFilePath = Application.StartupPath
        ' The leading backslash is needed for the local path, since StartupPath has no trailing
        ' separator. The same string is also appended to the FTP base URL.
        sFileName = "\TotalAppHF.exe"

        dFechaLocal = FileDateTime(sFilePath + sFileName)
        dFechaFTP = getFTPDateTime(FTP_Server_String + sFileName, UserName, Password)

        Dim result As New cFtpFecha With {.Actualizar = False, .Fecha = New Date(1979, 1, 2)}
        If dFechaFTP > dFechaLocal Then
            result = New cFtpFecha With {.Actualizar = True, .Fecha = dFechaFTP}
        End If

        Return result
    End Function

    ''' <summary>
    ''' Sends a date-timestamp request in active mode (UsePassive False). Any failure returns the
    ''' fallback date instead of throwing.
    ''' </summary>
    Private Shared Function getFTPDateTime(fullFTPUri As String, sFTPUser As String, sFTPPassword As String) As Date
        Dim ftpRequest As FtpWebRequest = FtpWebRequest.Create(New Uri(fullFTPUri))

        ftpRequest.Credentials = New NetworkCredential(sFTPUser, sFTPPassword)
        ftpRequest.Method = WebRequestMethods.Ftp.GetDateTimestamp
        ftpRequest.UsePassive = False

        Try
            Using ftpResponse As FtpWebResponse = ftpRequest.GetResponse()
                Return ftpResponse.LastModified
            End Using
        Catch ex As Exception
            Return New Date(1979, 1, 2)
        End Try
    End Function

    ''' <summary>
    ''' The server replies to ListDirectory with one name per line. On error a message box is shown,
    ''' and whatever lines were already read are still returned.
    ''' </summary>
    Public Shared Function ObtenerArchivosEnFTP() As List(Of String)
        Dim lResult As New List(Of String)
        Dim ftpRequest As FtpWebRequest
        Dim ftpResponse As FtpWebResponse = Nothing
        Dim ftpStream As Stream
        Dim reader As StreamReader = Nothing

        Try
            ftpRequest = FtpWebRequest.Create(FTP_Server_String)
            ftpRequest.Credentials = New NetworkCredential(UserName, Password)
            ftpRequest.Method = WebRequestMethods.Ftp.ListDirectory

            ftpResponse = ftpRequest.GetResponse()
            ftpStream = ftpResponse.GetResponseStream()

            reader = New StreamReader(ftpStream)

            While reader.EndOfStream = False
                lResult.Add(reader.ReadLine())
            End While

            reader.Close()
            ftpResponse.Close()
        Catch ex As Exception
            MsgBox(String.Format("Error al obtener archivos: {0}", ex.Message), MsgBoxStyle.OkOnly, "Atención")
        Finally
            If reader IsNot Nothing Then reader.Close()
            If ftpResponse IsNot Nothing Then ftpResponse.Close()
        End Try

        ' Only names longer than four characters are kept: "a.ex" (4) is dropped, "a.dll" (5)
        ' stays.
        Return lResult.Where(Function(x As String) x.Length > 4).ToList()
    End Function
End Class
