' Looks up fiscal data for a typed ID and shows the returned name, ID, check digit and extended
' text in labels. Load enables the input only for four provider values read from oAConf.oFactElec.
' Pressing Enter or F1 runs the lookup on bgwBuscar. DoWork stores the result in oAClient, and
' RunWorkerCompleted reads it on the UI thread. The button runs the same lookup synchronously.
' oAConf must be assigned before the form loads, because Load reads it.
Imports CydeTra

Public Class FrmVerificarID

    ''' <summary>
    ''' Set by the caller before showing the form, and copied into every cCydeTra request built
    ''' here.
    ''' </summary>
    Public oAConf As cConfig
    ''' <summary>
    ''' Shared between handlers: written by DoWork on the worker thread and read only after
    ''' RunWorkerCompleted fires.
    ''' </summary>
    Dim oAClient As cClient


    Private Sub FrmVerificarID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IdTextBox.Enabled = True
        btBus.Enabled = True
        lbDescrip.Text = ""
        IdValueLabel.Text = ""
        DvValueLabel.Text = ""
        lbInfo.Text = ""
        With oAConf
            ' The empty Case leaves the controls enabled for the listed providers. Any other value
            ' disables search and exits after the toast.
            Select Case .oFactElec.Proveedor
                Case "TOTALAPP", "VENEZUELA", "CYTAVIA-PAN", "CYTAVIA-PAN-CTE"

                Case Else
                    IdTextBox.Enabled = False
                    btBus.Enabled = False

                    Dim msg As String
                    msg = "Función no disponible para este país"
                    DevComponents.DotNetBar.ToastNotification.Show(Me, msg,
                                                                   4000,
                                                                   DevComponents.DotNetBar.eToastPosition.TopCenter)

                    Exit Sub
            End Select
        End With


    End Sub

    ''' <summary>
    ''' Calls WS.getDatosFiscales on the UI thread, so the form waits until it returns, and any
    ''' exception surfaces from this handler.
    ''' </summary>
    Private Sub btBus_Click(sender As Object, e As EventArgs) Handles btBus.Click
        If IdTextBox.Text.Length > 0 Then
            ' TipoID3 becomes 1 when ckTipoID3 is checked and 2 otherwise. An empty text box skips
            ' the lookup entirely.
            Dim oConsulta = New cClient With {
                .ID3 = IdTextBox.Text,
                .TipoID3 = IIf(ckTipoID3.Checked, 1, 2)
                }
            Dim oAVta As New cTransERP With {.oClient = oConsulta}

            Dim cydeTra = New cCydeTra With {.oConfig = oAConf, .oTransERP = oAVta}

            Dim oAFiscal As cClient
            oAFiscal = WS.getDatosFiscales(cydeTra)


            ' Only code "300" carries a check digit; otherwise DvValueLabel is cleared.
            If oAFiscal.CodClie = "300" Then
                lbDescrip.Text = oAFiscal.Descrip
                IdValueLabel.Text = oAFiscal.ID3
                DvValueLabel.Text = oAFiscal.DigitoVerificador
                lbInfo.Text = oAFiscal.DescripExt
            Else
                DvValueLabel.Text = ""
                lbDescrip.Text = oAFiscal.Descrip
                IdValueLabel.Text = oAFiscal.ID3
                lbInfo.Text = oAFiscal.DescripExt
            End If

        End If
    End Sub

    Private Sub IdTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles IdTextBox.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.F1
                Buscar()
        End Select
    End Sub

    Private Sub Buscar()
        If IdTextBox.Text.Length > 0 Then
            ' RunWorkerAsync throws if the worker is already running, so repeated Enter presses
            ' are ignored instead.
            If bgwBuscar.IsBusy Then Exit Sub
            ' Turned off in RunWorkerCompleted on both the success and error paths.
            CProg.IsRunning = True
            Dim oConsulta = New cClient With {
                .ID3 = IdTextBox.Text,
                .TipoID3 = IIf(ckTipoID3.Checked, 1, 2)
                }
            Dim oAVta As New cTransERP With {.oClient = oConsulta}

            Dim cydeTra = New cCydeTra With {.oConfig = oAConf, .oTransERP = oAVta}
            bgwBuscar.RunWorkerAsync(cydeTra)

        End If
    End Sub

    Private Sub bgwBuscar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwBuscar.DoWork

        ' e.Argument is the cCydeTra passed to RunWorkerAsync in Buscar.
        Dim oADatoFiscal As cCydeTra = e.Argument
        oAClient = WS.getDatosFiscales(oADatoFiscal)


    End Sub

    Private Sub bgwBuscar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwBuscar.RunWorkerCompleted
        CProg.IsRunning = False

        ' On failure, the labels keep their previous values and oAClient is not read.
        If e.Error IsNot Nothing Then
            DevComponents.DotNetBar.ToastNotification.Show(Me, e.Error.Message,
                                                           4000,
                                                           DevComponents.DotNetBar.eToastPosition.TopCenter)
            Exit Sub
        End If

        ' Same display rule as the button path.
        If oAClient.CodClie = "300" Then
            lbDescrip.Text = oAClient.Descrip
            IdValueLabel.Text = oAClient.ID3
            DvValueLabel.Text = oAClient.DigitoVerificador
            lbInfo.Text = oAClient.DescripExt
        Else
            DvValueLabel.Text = ""
            lbDescrip.Text = oAClient.Descrip
            IdValueLabel.Text = oAClient.ID3
            lbInfo.Text = oAClient.DescripExt
        End If
    End Sub
End Class
