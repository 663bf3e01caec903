Imports System.IO
Imports System.IO.Directory
Imports TotalAppHFSetup.Archivos
Imports System.ComponentModel
Imports Microsoft.Win32
Imports DevComponents.DotNetBar
Imports <xmlns:ns="urn:schemas-microsoft-com:asm.v1">

Public Class FrmPpal

#Region "Declaraciones"
    ''' <summary>
    ''' The application folder serves as the shortcut source folder, the location of the UDL file
    ''' and the download destination.
    ''' </summary>
    Private ReadOnly strAppPath As Object = My.Application.Info.DirectoryPath
    Private ReadOnly lpDesktopCS As Object = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
    Private ReadOnly lpStartupCS As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
    Private BWOnload As New BackgroundWorker
    Private BWFrm As New BackgroundWorker
    ''' <summary>
    ''' Written on the worker thread by BWOnload and read by its completion handler and by the
    ''' download worker. btActualizar stays disabled until the check completes, which keeps xinfo
    ''' from being read before it is set.
    ''' </summary>
    Dim xinfo As cInfoHF

#End Region

#Region "Form events"

    Private Sub FrmPpal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = FrmSplash.Icon

        lbDirectorio.Text = strAppPath
        lbStartupDirectorio.Text = lpStartupCS
        lbNuevaVersion.Text = "Comprobando nueva versión"
        btActualizar.Enabled = False
        ' Both workers are replaced here and their handlers attached once, so Load must run before
        ' either RunWorkerAsync call.
        BWFrm = New BackgroundWorker() With {.WorkerReportsProgress = True}
        AddHandler BWFrm.DoWork, AddressOf BackgroundWorker1_DoWork
        AddHandler BWFrm.RunWorkerCompleted, AddressOf BackgroundWorker1_RunWorkerCompleted
        BWOnload = New BackgroundWorker() With {.WorkerReportsProgress = True}
        AddHandler BWOnload.DoWork, AddressOf BackgroundWorker2_DoWork
        AddHandler BWOnload.RunWorkerCompleted, AddressOf BackgroundWorker2_RunWorkerCompleted
        ' The registry read runs on the UI thread during Load, while the network check waits for
        ' Shown, which fires after the form is first displayed.
        lbNetFramework.Text = GetDotNetFrameworkVersion()

    End Sub

    Private Sub FrmPpal_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The wait cursor is reset in BackgroundWorker2_RunWorkerCompleted.
        Cursor.Current = Cursors.WaitCursor
        BWOnload.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As DoWorkEventArgs)
        xinfo = getInfoHF()
    End Sub


    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        ' A non-empty message takes precedence over the date comparison and leaves the update
        ' button disabled. Otherwise the button is enabled either way, and the label names the
        ' remote date only when Fecha is later than FechaHF.
        If xinfo.sMensaje IsNot Nothing AndAlso xinfo.sMensaje.Length > 0 Then
            lbNuevaVersion.Text = xinfo.sMensaje
        ElseIf xinfo.Fecha > xinfo.FechaHF Then
            lbNuevaVersion.Text = String.Format("Disponible actualización: {0}", xinfo.Fecha)
            btActualizar.Enabled = True
        Else
            lbNuevaVersion.Text = ""
            btActualizar.Enabled = True
        End If
        Cursor.Current = Cursors.Default
    End Sub


#End Region

#Region "Action events"

    Private Sub btEjecutar_Click(sender As Object, e As EventArgs) Handles btEjecutar.Click

        Dim sNombre As String

        sNombre = If((txStartupNombre.Text <> "Ventas Fiscales"), txStartupNombre.Text, "Ventas Fiscales")

        ' Each checked box independently creates one shortcut from a link name in the application
        ' folder into the desktop or Startup folder. The form then closes whether or not any box
        ' was checked.
        If ckInterfazFiscalDesk.Checked Then
            ShortcutHelper.CreateShortCut(strAppPath, "TotalAppHF.lnk", lpDesktopCS, sNombre)
        End If

        If ckInterfazFiscalIni.Checked Then
            ShortcutHelper.CreateShortCut(strAppPath, "TotalAppHF.lnk", lpStartupCS, sNombre)
        End If

        If ckVentasFiscalesDesk.Checked Then
            ShortcutHelper.CreateShortCut(strAppPath, "TotalVentasHF.lnk", lpDesktopCS, "Despacho Virtual")
        End If

        If ckDespachoVirtualDesk.Checked Then
            ShortcutHelper.CreateShortCut(strAppPath, "TotalDespachoHF.lnk", lpDesktopCS, "Interfaz Fiscal")
        End If

        Close()

    End Sub

    Private Sub btAbrirUDL_Click(sender As Object, e As EventArgs) Handles btAbrirUDL.Click
        Dim xfile = strAppPath & "\CNXEvrara.UDL"
        If File.Exists(xfile) Then
            ' Starting a .UDL path opens it with whatever handler the shell associates with that
            ' extension.
            Process.Start(xfile)
        Else
            Dim msg As String = "No se encuentra el archivo <CNXEvrara.UDL>"
            ToastNotification.Show(Me, msg, 4000, eToastPosition.BottomCenter)
        End If
    End Sub

    Private Sub lbDirectorio_Click(sender As Object, e As EventArgs) Handles lbDirectorio.Click
        ' Starting a folder path opens it in the shell's file browser.
        Process.Start(strAppPath)
    End Sub

    Private Sub lbStartupDirectorio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbStartupDirectorio.Click
        Process.Start(lpStartupCS)
    End Sub

    Private Sub btActualizar_Click(sender As Object, e As EventArgs) Handles btActualizar.Click
        lbNuevaVersion.Text = "Actualizando aplicación..."
        BWFrm.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' The base URL comes from the appSettings key urlDirectorio. The built-in address is used
        ' only when that key returns Nothing. Files listed in xinfo.lArchivos are saved into the
        ' application folder, and any exception thrown here reaches the completion handler through
        ' e.Error.
        BajarArchivosDesdeURL(If(System.Configuration.ConfigurationManager.AppSettings("urlDirectorio"), "https://updates.example/wp-content/uploads/totalvirtualdesk/Instalador/"), strAppPath, xinfo.lArchivos)
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        lbNuevaVersion.Text = ""
        ' A failed download is shown in place of the installer prompt.
        If e.Error IsNot Nothing Then
            lbNuevaVersion.Text = e.Error.Message
            Return
        End If
        Const mensaje = "Los archivos han sido descargados" & vbNewLine & vbNewLine &
                          "Deseas ejecutar el instalador ?"
        ' The prompt runs on the UI thread once the download has succeeded.
        Dim boton = MsgBox(mensaje, MsgBoxStyle.YesNo, "Actualización TotalAppEvrara")

    End Sub

    Public Function GetDotNetFrameworkVersion() As String
        Try
            ' The 32-bit registry view of LocalMachine is opened. The v4\Full subkey holds a
            ' Release value when 4.5 or later is present.
            Dim ndpKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\")

            If ndpKey IsNot Nothing AndAlso ndpKey.GetValue("Release") IsNot Nothing Then
                Dim releaseKey As Integer = Convert.ToInt32(ndpKey.GetValue("Release"))

                Return CheckFor45PlusVersion(releaseKey)
            Else
                ' This branch covers either the subkey or its Release value being absent.
                Return "4.5 No instalado"
            End If
        Catch ex As Exception
            ' Any failure, such as denied registry access, becomes label text instead of an
            ' exception, so Load continues.
            Return "X1. Excepcion: " & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Thresholds are tested from highest to lowest, and the first match wins. For example, 461808
    ''' passes the third test and returns "4.7.2".
    ''' </summary>
    Private Function CheckFor45PlusVersion(releaseKey As Integer) As String

        If (releaseKey >= 533325) Then
            Return "4.8.1"
        ElseIf (releaseKey >= 528040) Then
            Return "4.8"
        ElseIf (releaseKey >= 461808) Then
            Return "4.7.2"
        ElseIf (releaseKey >= 461308) Then
            Return "4.7.1"
        ElseIf (releaseKey >= 460798) Then
            Return "4.7"
        ElseIf (releaseKey >= 394802) Then
            Return "4.6.2"
        ElseIf (releaseKey >= 394254) Then
            Return "4.6.1"
        ElseIf (releaseKey >= 393295) Then
            Return "4.6"
        ElseIf (releaseKey >= 379893) Then
            Return "4.5.2"
        ElseIf (releaseKey >= 378675) Then
            Return "4.5.1"
        ElseIf (releaseKey >= 378389) Then
            Return "4.5"
        End If

        ' This line should never execute. A non-null release key should mean
        ' that 4.5 or later is installed.
        Return "4.5 No detectado"
    End Function

#End Region

End Class
