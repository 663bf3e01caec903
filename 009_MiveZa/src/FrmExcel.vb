' Shows a transaction read from an Excel file and lets the user resend it. On load, and only when
' the country code is "DR", it sends the file path, type and number to ADAPIEXPAN.ObtenerDatos and
' fills the labels from the result. The send button is enabled only when that result carries a
' description. Sending asks for confirmation, disables the form and runs
' FiscalGlobals.ProcessTransaction on a background worker; the worker's completion re-enables the
' form.
Imports CydeTra
Imports TalteRex.Extensiones
Imports DevComponents.DotNetBar
Imports System.IO
Imports DevComponents.DotNetBar.Metro
Imports App

Public Class FrmExcel

    ''' <summary>
    ''' oFileInfo and oeConfig are read during Load, so the caller must set them before showing the
    ''' form.
    ''' </summary>
    Public oFileInfo As FileInfo
    Public oeConfig As cConfig
    Public sTipo As String
    Public sNumero As String
    ''' <summary>
    ''' sTrans is only displayed in txTrans; it is not part of the request.
    ''' </summary>
    Public sTrans As String

    Private Sub FrmExcel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' For any country code other than "DR" this fresh instance is the one the check below
        ' reads.
        Dim oeData As New CydeTra.cTransERP

        Select Case oeConfig.CodPais

            Case "DR"

                '-DAta
                Dim oData As New cCydeTra With {.oConfig = oeConfig,
                       .oTransERP = New cTransERP With {.Descrip = oFileInfo.FullName,
                         .TipoFac = sTipo, .NumeroD = sNumero}
                                                   }

                oeData = ADAPIEXPAN.ObtenerDatos(oData)


        End Select

        ' A non-empty description is taken as proof that the file was parsed.
        If oeData.Descrip.Length > 0 Then

            txTrans.Text = sTrans

            Dim sCliente As String = "Cliente: "

            ' Picks the label prefix. For example, type "NC" with a Clase starting with "D" gives
            ' "Destinatario: ", and "CK" or "GT" give "Proveedor: ". Any other case keeps
            ' "Cliente: ".
            Select Case oeData.TipoFac

                Case "NC"

                    Select Case Strings.Left(oeData.oClient.Clase, 1)

                        Case "R"

                            sCliente = "Remitente: "

                        Case "D"

                            sCliente = "Destinatario: "

                    End Select

                Case "CK"
                    sCliente = "Proveedor: "

                Case "GT"
                    sCliente = "Proveedor: "

            End Select

            ' btEnviar_Click later checks this label's text before it allows a send.
            lbCliente.Text = oeData.Descrip

            lbTipo.Text = sCliente
            lbNumero.Text = oeData.NumeroD

            'ingresa datos al msg
            lbFecha.Text = oeData.FechaE.stFechaHora
            lbVence.Text = oeData.FechaV.stFechaHora
            lbItems.Text = oeData.lItemsTrans.Count
            lbMonto.Text = oeData.Monto.stNum
            lbMtoTax.Text = oeData.MontoImp.stNum

            lbTotal.Text = oeData.MtoTotal.stNum
            lbNotas.Text = oeData.NotasCompleta

            btEnviar.Enabled = True
        Else

            lbNotas.Text = $"El archivo no tiene el formato correcto o no se pudo leer {vbCrLf}{oFileInfo.FullName}"

            btEnviar.Enabled = False

        End If


    End Sub

    Private Sub btEnviar_Click(sender As Object, e As EventArgs) Handles btEnviar.Click

        ' Non-empty only if Load put a description here.
        If lbCliente.Text.Length > 0 Then


            Dim dResult As MsgBoxResult

            dResult = MsgBox($"Desea enviar el {lbTipo.Text} {lbNumero.Text}", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Desea Re-Enviar")


            If dResult = MsgBoxResult.Yes Then

                Dim oeData As New CydeTra.cTransERP With {.Descrip = oFileInfo.FullName,
                   .TipoFac = sTipo, .NumeroD = sNumero}

                Dim oData As New cCydeTra With {.oConfig = oeConfig, .oTransERP = oeData}

                ' The form stays disabled until the worker completes, so a second send cannot start
                ' while it is busy.
                Me.Enabled = False
                bgw.RunWorkerAsync(oData)

            End If

        Else

            Dim Smsg As String = "No pude localizar el numero de la transaccion en el archivo de Excel"
            Dim nid = ToastNotification.Show(Me, Smsg, 4000, eToastPosition.BottomCenter)
        End If

    End Sub

    Private Sub bgw_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork

        Try

            ' The request is rebuilt from the form fields and marked ReEnvio before it is
            ' processed.
            Dim oeData As New CydeTra.cTransERP With {.Descrip = oFileInfo.FullName,
                .TipoFac = sTipo, .NumeroD = sNumero}

            Dim oData As New cCydeTra With {.oConfig = oeConfig, .oTransERP = oeData}

            oeData.ReEnvio = True


            ' Raises bgw_ProgressChanged on the UI thread, which starts the CProg indicator.
            bgw.ReportProgress(0, "Enviando Datos")

            Dim sResp As Boolean = FiscalGlobals.ProcessTransaction(oData, False)

        Catch ex As Exception

            ' The failure is logged with its stack trace and then shown, with
            ' FiscalGlobals.LastResponse in the title.
            SharedServices.TextLogger.TXTLogJson($"Causa: {ex.Message} - {ex.StackTrace}")

            MsgBox(ex.Message, MsgBoxStyle.OkOnly, $"Desde el Origen de datos del {FiscalGlobals.LastResponse}")

        End Try


    End Sub

    Private Sub bgw_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
        CProg.IsRunning = True
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends, including when an exception was caught. It stops the indicator and
    ''' re-enables the form.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        CProg.IsRunning = False
        Me.Enabled = True

    End Sub

    Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub


End Class
