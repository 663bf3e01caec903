' Runs the start-up splash: loading hides the form for a -boot start, and the Shown handler
' creates the temporary update folder, gathers the download list when the update setting asks for
' it, checks both database file versions, waits three seconds, then hides itself and shows the
' main form. Any failure in that sequence is written to the log and reported in a critical message
' box.
Imports System.IO
Imports Licensing

Namespace CYRILIO
Public Class frm_Splash

    Dim updDestination As String = Application.StartupPath & "\Updates\"
    Dim updTempDest As String = Application.StartupPath & "\UtempD\"

    Dim sCmd As String = ""
    Dim filesToDownload As New List(Of cInfFile)

    Dim IsUpdApp As Boolean = True
    Private Sub frm_Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackgroundImage = AppResources.LogoApp

        If Environment.GetCommandLineArgs.Length > 1 Then
            sCmd = Environment.GetCommandLineArgs(1)

            If sCmd = "-boot" Then
                Me.WindowState = FormWindowState.Minimized
                Me.Visible = False

                IsUpdApp = False
            End If
        End If
    End Sub

    Private Sub frm_Splash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try

            If Not Directory.Exists(updTempDest) Then
                Dim newDir As DirectoryInfo = Directory.CreateDirectory(updTempDest)
            End If

            If SettingsAccess.Settings.bUpdateApp Then
                filesToDownload = ArchivosParaBajar.lArchivos()

                ' Leaves the update flag set only when bckUpdate is false, so otherwise the next
                ' start skips building the download list.
                SettingsAccess.Settings.bUpdateApp = Not SettingsAccess.Settings.bckUpdate
            End If


            'Iniciar apertura de la aplicacion
            Try
                ' Failures in this block go to debug output and are then passed on to the outer
                ' handler, which logs them and shows a message box.
                Dim msg As String = bRequiredVersion()
                ' Holds the splash on screen for three seconds before the main form appears.
                Threading.Thread.Sleep(3000)
                Me.Visible = False
                AppGlobals._mainForm.Show()
                ' Shown after the main form, so the warning does not hold up the start.
                If msg <> "" Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, "Version de la Base de Datos")
                End If
            Catch ex As Exception
                Debug.Print("errorstart" & ex.Message)
                Throw
            End Try

        Catch ex As Exception
            Database.WriteLog(String.Format("|{0}|{1}", ex.Message, ex.StackTrace), 1, True)
            Dim res As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Critical, "Error en Apertura del Sistema")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the start-up warning from the file versions of the two Access databases, found under
    ''' the current working directory, and returns an empty string when both pass.
    ''' </summary>
    Private Function bRequiredVersion() As String
        Dim msg As String = ""
        Dim lMsgs As New List(Of String)

        Dim filePath As String = String.Format("{0}\BaseDeDatos\BaseDeDatos.accdb", System.IO.Directory.GetCurrentDirectory)
        Dim FileVers As FileVersionInfo = FileVersionInfo.GetVersionInfo(filePath)
        If CInt(Replace(FileVers.FileVersion, ".", "")) < 3000 Then
            lMsgs.Add("Version Requerida de la Base de datos debe ser 3.0")
        End If

        Dim filePath2 As String = String.Format("{0}\BaseDeDatos\BaseDeDatos.Inventarios.accdb", System.IO.Directory.GetCurrentDirectory)
        Dim FileVers2 As FileVersionInfo = FileVersionInfo.GetVersionInfo(filePath2)
        If CInt(Replace(FileVers2.FileVersion, ".", "")) < 2040 Then
            lMsgs.Add("Version Requerida de la Base de datos de Inventarios debe ser 2.4")
        End If

        If lMsgs.Count > 0 Then
            msg = String.Format("{0}El Sistema no alcanza la version requerida.{0}{1}{2}*Ejecute el actualizador para ajustar la versión de la base de datos", vbCrLf, String.Join(vbCrLf, lMsgs.ToArray), vbCrLf)
        End If

        Return msg
    End Function


End Class
End Namespace
