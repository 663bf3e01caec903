' Runs the startup splash form: it reads the first command-line switch, cleans up old executables,
' warns about outdated companion programs, then hands control to the main form. The /VerBuild and
' /TXTBuild switches report the build time instead. The form can close early for these switches,
' before the startup work runs. Log and build text go to files named after the product in the
' current directory.
Imports System.IO
Imports System.Threading
Public Class frm_Splash
    ''' <summary>
    ''' Folder searched for old executables to delete when the form is shown.
    ''' </summary>
    Private Source As String = System.Windows.Forms.Application.StartupPath & "\Archivos Express"
    ''' <summary>
    ''' Folder created on show if it is missing.
    ''' </summary>
    Private DestFolder As String = System.Windows.Forms.Application.StartupPath & "\Archivos\Express"
    Private Aplicacion_Express_Actualizada As Boolean = False
    Private Aplicacion_Express_Actualizando As Boolean = False
    Private strParametro As String = ""

    Private mVisible As Boolean = True
    ''' <summary>
    ''' Only the first argument after the program path is read, and it must match a switch exactly,
    ''' case included.
    ''' </summary>
    Private Sub frm_Splash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackgroundImage = App.Resources2.LogoApp

        If Environment.GetCommandLineArgs.Length > 1 Then
            strParametro = Environment.GetCommandLineArgs(1)
            If strParametro = "/Minimized" Then
                Me.WindowState = FormWindowState.Minimized
                Me.Visible = False
                mVisible = False
            End If

            If strParametro = "/VerBuild" Then
                Dim vBuildLevel As DateTime = BuildInfo.getBuildDateTime()
                ' In the format, {1} is a line break and {0} is the build time; answering No
                ' closes the splash, and Yes lets startup go on.
                Dim vResult = MsgBox(String.Format("La aplicación fue compilada en {1}{1}{0}{1}{1}Desea buildear la App ?", vBuildLevel, vbCrLf), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Compilación y Empaquetamiento")
                If vResult = vbNo Then
                    Me.Close()
                End If

            End If


            ' Writes the version plus build time to the .build file and closes, so the main form
            ' is not shown.
            If strParametro = "/TXTBuild" Then
                Dim vBuildLevel As DateTime = BuildInfo.getBuildDateTime()
                Dim strTextoBuild As String = String.Format("V. " & My.Application.Info.Version.ToString & "-{0}", vBuildLevel)

                TXTBuild(strTextoBuild)

                Me.Close()

            End If
        End If
    End Sub

    Private Sub frm_Splash_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Try
            Dim di As New IO.DirectoryInfo(Source)
            ' A missing source folder gives an empty array, so nothing is deleted and the loop is
            ' skipped.
            Dim diar1 As IO.FileInfo() = If(di.Exists, di.GetFiles(), New IO.FileInfo() {})
            Dim diar2 As IO.FileInfo()

            ' Only the file name is tested for "Intermedio".
            ' Both tests are case-sensitive, so ".EXE" is skipped.
            diar2 = diar1.Where(Function(nombre) ((nombre.Name.Contains("Intermedio")) And (nombre.Extension = ".exe"))).ToArray()

            ''Busca Arhchivos
            For Each dra As FileInfo In diar2
                ' If one delete fails, the Catch ends the loop and the destination folder is not
                ' created on that run.
                dra.Delete()
            Next
            'Verifica que exista la carpeta, sino la crea para su uso
            If Not Directory.Exists(DestFolder) Then
                ' Created even when Source is missing.
                System.IO.Directory.CreateDirectory(DestFolder)
            End If
        Catch ex As Exception
            TXTLog(String.Format("Error al Borrar Archivos [{0}]", ex.Message), 1)
            MsgBox(ex.Message, vbCritical, "Borrar Archivos Antiguos")
        End Try
        Dim Mensaje As String = ""
        Try
            ' If the check throws, for example because an executable is missing, Mensaje stays
            ' empty and no warning is shown.
            Mensaje = ChequeaOtrasVersiones()
        Catch ex As Exception
            TXTLog(String.Format("Error al Chequear Versiones [{0}]", ex.Message), 1)
        End Try




        ' The splash is hidden, not closed, before the main form is shown.
        Me.Visible = False
        App.FiscalGlobals.MainForm.Show()
        ' Shown after the main form, so the warning does not hold up the start.
        If Mensaje <> "" Then
            MsgBox(Mensaje, vbExclamation, "Versiones")
        End If
    End Sub

    Private Function ChequeaOtrasVersiones() As String
        Dim strRetorno As String = ""
        Dim vColApps As New List(Of String)

        Dim path As String = String.Format("{0}\MiveZa.exe", System.IO.Directory.GetCurrentDirectory())
        Dim appVersion As FileVersionInfo =
        FileVersionInfo.GetVersionInfo(path)
        If New Version(appVersion.FileMajorPart, appVersion.FileMinorPart, appVersion.FileBuildPart, appVersion.FilePrivatePart) < New Version(3, 0, 0, 0) Then
            vColApps.Add("MiveZa")
        End If
        Dim path2 As String = String.Format("{0}\CydeTra.exe", System.IO.Directory.GetCurrentDirectory())
        Dim appVersion2 As FileVersionInfo =
        FileVersionInfo.GetVersionInfo(path2)

        If New Version(appVersion2.FileMajorPart, appVersion2.FileMinorPart, appVersion2.FileBuildPart, appVersion2.FilePrivatePart) < New Version(2, 0, 4, 0) Then
            vColApps.Add("CydeTra")
        End If

        If vColApps.Count > 0 Then
            ' {0} is a line break and {1} is the list of outdated names, one per line; an empty
            ' list returns an empty string.
            strRetorno = String.Format("*** Atencion se debe actualizar la version{0}********{0}{1}{0} ********{0}", vbCrLf, String.Join(vbCrLf, vColApps.ToArray), vbCrLf)

        End If


        Return strRetorno
    End Function

    ''' <summary>
    ''' Appends one line by reading the whole file and writing it back with the new text added at
    ''' the end. Fecha = 1 adds a 12-hour timestamp with AM/PM. Errors while reading are not caught
    ''' here, but errors while writing are ignored.
    ''' </summary>
    Public Sub TXTLog(ByVal stext As String, Optional ByVal Fecha As Integer = 1)
        ' Delay added to prevent user overlap
        System.Threading.Thread.Sleep(100)
        '
        ' Get filename
        '
        Dim filename = String.Format("{0}\{1}.log", System.IO.Directory.GetCurrentDirectory(), Application.ProductName)
        Dim stringe As String = Nothing
        '
        ' Read in old version
        '
        If My.Computer.FileSystem.FileExists(filename) = True Then
            stringe = My.Computer.FileSystem.ReadAllText(filename)
        End If

        Try
            '
            ' Open file
            '
            Dim output As New System.IO.StreamWriter(filename)
            Dim text As String = If(Fecha = 1, Now.ToString("MM/dd/yyyy hh:mm:ss tt: "), "")
            text = text & stext
            '
            ' Write the string
            '
            output.WriteLine(stringe + text)
            '
            ' Flush the string
            '
            output.Flush()
            '
            ' Close the file
            '
            output.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the .build file with a single line; if the delete fails, the writer opened with
    ''' append False still overwrites the old content.
    ''' </summary>
    Public Sub TXTBuild(ByVal stext As String)
        ' Delay added to prevent user overlap
        System.Threading.Thread.Sleep(100)
        '
        ' Get filename
        '
        Dim filename = String.Format("{0}\{1}.build", System.IO.Directory.GetCurrentDirectory(), Application.ProductName)

        'Borra el Archivo
        If My.Computer.FileSystem.FileExists(filename) = True Then
            Try
                My.Computer.FileSystem.DeleteFile(filename)
            Catch ex As Exception

            End Try

        End If

        Try
            ' Open file
            Using output As New System.IO.StreamWriter(filename, False)
                ' Write the string
                output.WriteLine(stext)
            End Using

        Catch ex As Exception
        End Try

    End Sub


End Class
