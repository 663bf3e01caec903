' Loads the transactions held in a chosen file, shows their totals, and sends them one by one on a
' background worker. The caller must set oFileInfo, oeConfig, sTipo and sNumero before the form is
' shown, because Load reads them directly. Load fills lTrans, and the send button is enabled only
' when that list is non-empty. The click handler asks for confirmation, disables the form and
' starts the worker. The worker walks lTrans and reports progress, and the completion handler
' re-enables the form.
Imports CydeTra
Imports TalteRex

Imports TalteRex.Recursos
Imports TalteRex.Componentes
Imports TalteRex.Extensiones.Extensiones
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Public Class FrmExcelZenlaFen

    Public oFileInfo As IO.FileInfo
    Public oeConfig As cConfig
    Public sTipo As String
    Public sNumero As String
    Public sTrans As String

    ''' <summary>
    ''' Filled once in Load and later read by the worker thread. It starts as an empty list, so
    ''' every count is zero when nothing is loaded.
    ''' </summary>
    Dim lTrans As New List(Of cTransERP)
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmExcelZenlaFen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbNotas.Text = ""
        ' Only the "VEN" country code loads transactions. Any other code leaves lTrans empty,
        ' which shows the note below and keeps sending disabled.
        Select Case oeConfig.CodPais
            Case "VEN"
                Dim oApp As New cCydeTra()
                oApp.oConfig = oeConfig
                Dim oTransERP As New cTransERP
                oTransERP.Descrip = oFileInfo.FullName
                oTransERP.TipoFac = sTipo
                oTransERP.NumeroD = sNumero
                oApp.oTransERP = oTransERP
                lTrans = TransactionLoader.getTransacciones(oFileInfo.FullName)
        End Select

        If lTrans.Count > 0 Then
            lbNumero.Text = lTrans.Count
            ' Items are summed across all transactions, so two documents with 3 and 2 items show
            ' 5.
            lbItems.Text = lTrans.Sum(Function(trans) trans.lItemsTrans.Count)
            lbMonto.Text = stNum(lTrans.Sum(Function(trans) trans.Monto))
            lbMtoTax.Text = stNum(lTrans.Sum(Function(trans) trans.MontoImp))
            lbTotal.Text = stNum(lTrans.Sum(Function(trans) trans.MtoTotal))
            btEnviar.Enabled = True
        Else
            lbNotas.Text = String.Format("No se econtraron documentos para subir en el archivo solicitado :'{0}' ", oFileInfo.FullName)
            btEnviar.Enabled = False
        End If
    End Sub

    Private Sub btEnviar_Click(sender As Object, e As EventArgs) Handles btEnviar.Click
        If lTrans.Count > 0 Then
            ' vbDefaultButton2 makes No the default button, so pressing Enter does not start the
            ' upload.
            Select Case MsgBox("Deseas realizar el envio de las facturas del archivo Excel", vbDefaultButton2 Or vbYesNo, "GarnoVio")
                Case vbYes
                    Dim oTransERP As New cTransERP
                    oTransERP.Descrip = oFileInfo.FullName
                    oTransERP.TipoFac = sTipo
                    oTransERP.NumeroD = sNumero
                    Dim oApp As New cCydeTra()
                    oApp.oConfig = oeConfig
                    oApp.oTransERP = oTransERP
                    ' Disabling the form blocks a second click while the worker runs, and
                    ' RunWorkerCompleted enables it again.
                    Me.Enabled = False
                    bgw.RunWorkerAsync(oApp)
            End Select
        Else
            Dim Texto As String = "... No se econtraron documentos para subir en el archivo..."
            ToastNotification.Show(Me, Texto, 4000, eToastPosition.BottomCenter)
        End If
    End Sub

    Private Sub bgw_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgw.DoWork
        Try
            Dim j As Integer = 1
            ' Transactions are processed in list order, each with a new cTransERP that keeps its
            ' type and ONumero, clears NumeroD and is marked as a resend.
            For Each item In lTrans
                Dim oTransERP As New cTransERP
                oTransERP.Descrip = oFileInfo.FullName
                oTransERP.TipoFac = item.TipoFac
                oTransERP.NumeroD = ""
                oTransERP.ONumero = item.ONumero
                Dim oApp As New cCydeTra()
                oApp.oConfig = oeConfig
                oApp.oTransERP = oTransERP
                oTransERP.ReEnvio = True
                ' Because j starts at 1, the first message reads "1 de N".
                bgw.ReportProgress(0, $"Realizando el {j} de {lTrans.Count} documento")
                j += 1
                App.FiscalGlobals.ProcessTransaction(oApp, False)
            Next
        Catch ex As Exception
            ' An exception ends the loop, so later documents are not processed. It is logged and
            ' then shown to the user.
            App.SharedServices.TextLogger.TXTLogJson($"No se encontro el archivo {ex.Message} {ex.StackTrace}")

            Select Case MsgBox(ex.Message, vbOKOnly, $"{App.ProgramSettings.ProgramInfo.Nombre_Programa} - Error Total!")
                Case Else
            End Select
        End Try
    End Sub
    Private Sub bgw_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgw.ProgressChanged
        ' The progress indicator is set running on each report and stopped only when the worker
        ' completes.
        CProg.IsRunning = True
        lbNotas.Text = CStr(e.UserState)

    End Sub

    Private Sub bgw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        CProg.IsRunning = False
        Me.Enabled = True
    End Sub

    Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click
        Close()
    End Sub
End Class
