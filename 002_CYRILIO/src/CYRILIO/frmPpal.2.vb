' Main-form logic for the app: it declares the form's controls, turns Enter into Tab, and runs
' startup on Load. Load sets the es-ES culture, checks the database and reads the version. It then
' downloads and syncs three queue files, copies owner data into AppState when the owner flag is
' set, runs the port init sequence and refreshes the screen. The settings button opens FrmConf
' modally, then refreshes the screen while the form is disabled. Closing the form also closes the
' splash form.
Imports System.Threading
Imports System.Globalization
Imports Licensing

Namespace CYRILIO
Partial Public Class FrmPpal
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private WithEvents btBorrar As DevComponents.DotNetBar.ButtonX

    Private WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents cbTipoDoc As DevComponents.DotNetBar.Controls.ComboBoxEx

    Friend WithEvents Tab6 As System.Windows.Forms.TabPage
    Private WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Private WithEvents cbReportesTipo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ckReteIVA As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents btReset As DevComponents.DotNetBar.ButtonX
    Private WithEvents cbTipoBusqueda As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents dtFechaHasta As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Private WithEvents dtFechaDesde As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Private WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX16 As DevComponents.DotNetBar.LabelX

    ''' <summary>
    ''' Handled stops the default Enter behaviour, and sending Tab moves focus to the next control,
    ''' so Enter acts like Tab on this form.
    ''' </summary>
    Private Sub HandleEnterKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Return) Then
            e.Handled = True
            SendKeys.Send(Chr(Keys.Tab))
        End If
    End Sub

    ''' <summary>
    ''' The splash form is closed through its My.Forms default instance once the main form has
    ''' closed.
    ''' </summary>
    Private Sub HandleFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.frm_Splash.Close()
    End Sub

    Private Sub HandleSettingsClick(sender As Object, e As EventArgs) Handles Me.SettingsButtonClick
        ' The config form gets AppState.ReservedText before it is shown.
        My.Forms.FrmConf.stSerialC = AppState.ReservedText

        ' The first tab is selected before the dialog opens.
        TabPpal.SelectedIndex = 0
        Dim fmg As DialogResult = My.Forms.FrmConf.ShowDialog()
        ' ShowDialog blocks until FrmConf closes, so the refresh runs after the new settings
        ' exist; the form stays disabled during the refresh to block input.
        Me.Enabled = False

        RefreshMainScreen()

        Me.Enabled = True

    End Sub

    Private Sub HandleFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.Icon = AppResources.Icon

        ' Utilizamos la cultura espaniol de SPAIN para que el formato de fechas y numero muestre (/ y ,) 
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")

        Me.SettingsButtonVisible = True

        'abrimos la conexion con la base de datos
        Dim cParam As TalteRex.cParametrosConexion = SharedResources.Connection.Conexion()
        ' The database is checked before any read below uses it.
        Dim c As Boolean = Database.VerifyDatabase(False)

        AppGlobals._buildNumber = DataAccess.getSAVersion()

        Database.DownloadFileIfNeeded("COLA_FORMA_PAGO_LINEA_1", False)
        Database.SyncFileToDatabase("COLA_FORMA_PAGO_LINEA_1", False, 9000603)
        Database.DownloadFileIfNeeded("COLA_FORMA_PAGO_LINEA_2", False)
        Database.SyncFileToDatabase("COLA_FORMA_PAGO_LINEA_2", False, 9000603)
        Database.DownloadFileIfNeeded("COLA_FORMA_PAGO_LINEA_3", False)
        Database.SyncFileToDatabase("COLA_FORMA_PAGO_LINEA_3", False, 9000603)

        ' Obtenemos datos de De Los SuperAdmin 
        Dim r As DataRow
        ' With the owner flag set, columns 0, 1 and 2 of the returned row fill name, directory and
        ' tax id. Otherwise only KeepExistingPaths changes, and those fields keep their earlier
        ' values.
        If Database.QueryFlag("SA_PROPIETARIO", "") = True Then
            r = DataAccess.getInfoSA()

            AppState.KeepExistingPaths = True
            AppState.SazName = r(0)
            AppState.SazDirectory = r(1)
            AppState.TaxId = r(2)
        Else
            AppState.KeepExistingPaths = False
        End If
        ' Terminamos de Datos de De Los SuperAdmin 


        PortInitializer.RunInitSequence()

        ' The screen is refreshed after the port init sequence has run.
        RefreshMainScreen()

        With cbReportesTipo.Items
            ' The list is cleared first, so loading again does not duplicate the two entries.
            .Clear()
            Dim iInd As Integer
            iInd = .Add("Z del dia")
            iInd = .Add("Periodo de Z's")
        End With

        cbReportesTipo.SelectedIndex = 0

        ' Both date inputs start hidden while index 0, "Z del dia", is selected.
        dtFechaDesde.Visible = False
        dtFechaHasta.Visible = False

    End Sub

    ''' <summary>
    ''' This runs on the form's Shown event, despite the handler's name.
    ''' </summary>
    Private Sub HandleRefreshClick(sender As Object, e As System.EventArgs) Handles Me.Shown
        ReservedEmptyHandler()
    End Sub

End Class
End Namespace
