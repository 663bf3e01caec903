' Drives the service and data-source buttons of this configuration form. Each of the three button
' handlers switches on the value selected in cbFuentesDatos and calls one routine. The service
' routines read a status item through GetServiceStatusItem and launch hidden, elevated shell
' commands through RunHiddenCommand. They then wait five seconds and call RefreshServiceButtons,
' so the button captions and visibility follow the new status. The connection routines pack the
' six txServicios text boxes into a new CydeTra.cConfig, pass it to an external gateway and write
' the outcome into lbServiciosInfo1.
Imports App

Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Select Case compares the selected value with each text read from EmbeddedStrings in turn, so
    ''' a selection that matches none of the three cases does nothing.
    ''' </summary>
    Private Sub btServicios00_Click(sender As Object, e As EventArgs) Handles btServicios00.Click
        Select Case cbFuentesDatos.SelectedValue
            Case EmbeddedStrings.ReadString(210290)
                RunServiceCheck()
            Case EmbeddedStrings.ReadString(5635)
                PostLicenseAuthorization()
            Case EmbeddedStrings.ReadString(109810)
                OnNoSourceSelected()
        End Select

    End Sub

    ''' <summary>
    ''' Acts on the current status code of the service item. The first code needs a free local port
    ''' in txServicios0 before any commands run, while the other two each launch one command
    ''' directly. Only the port branch sets sMsgBox, so a message box appears only when validation
    ''' fails there. An unmatched code still goes through the wait and the refresh.
    ''' </summary>
    Private Sub RunServiceCheck()
        Dim sMsgBox As String = ""
        Dim sServicio As String = EmbeddedStrings.ReadString(378789)
        Dim oFuenteDatos As TalteRex.cItemGenerico = GetServiceStatusItem(sServicio)

        Select Case oFuenteDatos.Cod
            Case EmbeddedStrings.ReadString(281530)
                If txServicios0.Text.Length > 0 Then
                    If IsNumeric(txServicios0.Text) Then
                        ' The port must not answer on loopback. For example, typing 8080 while
                        ' another program listens there gives the "occupied" message, and neither
                        ' command runs.
                        If IsPortClosed(CInt(txServicios0.Text)) Then
                            WriteConfigFiles()
                            OpenFiscalConfig()
                        Else
                            sMsgBox = "Puerto de comunicaciones ocupado o invalido, cambielo"
                        End If
                    Else
                        sMsgBox = "Puerto invalido"
                    End If
                Else
                    sMsgBox = "Valor invalido"
                End If
            Case EmbeddedStrings.ReadString(378812)
                OpenFiscalConfig()
            Case EmbeddedStrings.ReadString(378819)
                OpenSpoolerConfig()
        End Select
        If sMsgBox.Length > 0 Then
            MsgBox(sMsgBox, , EmbeddedStrings.ReadString(138788))
        End If
        ' Process.Start in RunHiddenCommand returns without waiting for the command, so this pause
        ' gives it time before RefreshServiceButtons reads the status again. The form is blocked
        ' for those five seconds.
        Threading.Thread.Sleep(5000)
        RefreshServiceButtons()

    End Sub

    Private Sub PostLicenseAuthorization()
        Dim LicenciasResp As TalteRex.Licencias.cRespLicencia = SharedServices.LicenseResponse

        ' The null-conditional chain yields Nothing when the response or its Licencia is missing,
        ' and If treats that as False. A missing license therefore takes the same path as one of
        ' 10 characters or fewer; for example, an 8-character key shows the invalid-license box.
        If LicenciasResp?.Licencia?.Length > 10 Then
            ADAPIQBO.postAuthorizationApp(ProgramSettings.ProgramInfo.ID_Programa, SharedServices.LicenseResponse.Licencia)
        Else
            Dim rschk = MsgBox("Licencia Invalida", , EmbeddedStrings.ReadString(138788))
        End If
    End Sub

    Private Sub OnNoSourceSelected()

    End Sub

    Private Sub btServicios01_Click(sender As Object, e As EventArgs) Handles btServicios01.Click
        Select Case cbFuentesDatos.SelectedValue
            Case EmbeddedStrings.ReadString(210290)
                ShowLoginThenRefresh()
        End Select

    End Sub

    ''' <summary>
    ''' RunHiddenCommand does not wait for the launched tool, so the same five-second pause used in
    ''' RunServiceCheck comes before the refresh.
    ''' </summary>
    Private Sub ShowLoginThenRefresh()
        OpenLicenseTool()
        Threading.Thread.Sleep(5000)
        RefreshServiceButtons()
    End Sub

    ''' <summary>
    ''' Runs two commands in order through RunHiddenCommand. The first is built from the service
    ''' name, the application folder path and the port in txServicios0, and the second from the
    ''' service name alone. Callers must validate txServicios0 first, because CInt throws on
    ''' non-numeric text.
    ''' </summary>
    Private Sub WriteConfigFiles()

        Dim sServicio As String = EmbeddedStrings.ReadString(378789)
        Dim oFuenteDatos As TalteRex.cItemGenerico = GetServiceStatusItem(sServicio)

        ' The path comes from Application.StartupPath, so it follows wherever the executable runs
        ' from.
        Dim sRuta As String = String.Format(EmbeddedStrings.ReadString(379195), Application.StartupPath)

        Dim sParameter As String = String.Format(EmbeddedStrings.ReadString(379314), sServicio, sRuta, CInt(txServicios0.Text))

        RunHiddenCommand(sParameter)

        Dim sDesinstall As String = String.Format(EmbeddedStrings.ReadString(379377), sServicio)
        RunHiddenCommand(sDesinstall)

    End Sub

    ''' <summary>
    ''' OpenFiscalConfig, OpenSpoolerConfig and OpenLicenseTool share one shape: a format string
    ''' filled with _defaultValue and handed to RunHiddenCommand.
    ''' </summary>
    Private Sub OpenFiscalConfig()

        Dim sParameter = String.Format(EmbeddedStrings.ReadString(379426), _defaultValue)

        RunHiddenCommand(sParameter)

    End Sub

    Private Sub OpenSpoolerConfig()

        Dim sParameter = String.Format(EmbeddedStrings.ReadString(379451), _defaultValue)

        RunHiddenCommand(sParameter)

    End Sub

    Private Sub OpenLicenseTool()

        Dim sParameter = String.Format(EmbeddedStrings.ReadString(379474), _defaultValue)

        RunHiddenCommand(sParameter)

    End Sub

    ''' <summary>
    ''' Hides btServicios10 and btServicios01 and clears lbServiciosInfo1 first, so each status
    ''' shows only the controls its own branch turns on. The three codes are the same ones
    ''' RunServiceCheck branches on.
    ''' </summary>
    Private Sub RefreshServiceButtons()
        btServicios10.Visible = False
        btServicios01.Visible = False
        lbServiciosInfo1.Text = ""

        Dim sServicio As String = EmbeddedStrings.ReadString(378789)
        Dim oFuenteDatos As TalteRex.cItemGenerico = GetServiceStatusItem(sServicio)

        ' The status text is shown for every code. Codes that match no case below leave
        ' btServicios00 with its previous caption.
        lbServiciosInfo.Text = "Fuente de datos: " & oFuenteDatos.Descrip
        Select Case oFuenteDatos.Cod
            Case EmbeddedStrings.ReadString(281530)
                btServicios00.Text = EmbeddedStrings.ReadString(379526)
            Case EmbeddedStrings.ReadString(378812)
                btServicios00.Text = "Instalar servicio"
                btServicios01.Visible = True
                btServicios01.Enabled = True
                btServicios01.Text = "Prueba spooler"
            Case EmbeddedStrings.ReadString(378819)
                btServicios00.Text = "Instalar token"
                btServicios10.Visible = True
                btServicios10.Text = "Desinstalar servicio"
        End Select

    End Sub

    Private Function IsPortClosed(iPuerto As Integer) As Boolean
        Try
            Dim client As System.Net.Sockets.TcpClient
            client = New System.Net.Sockets.TcpClient("127.0.0.1", iPuerto)
            client.Close()
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Runs the test or action for each data source. Only this handler covers all seven source
    ''' values, and an unmatched value does nothing.
    ''' </summary>
    Private Sub btServicios10_Click(sender As Object, e As EventArgs) Handles btServicios10.Click
        Select Case cbFuentesDatos.SelectedValue
            Case EmbeddedStrings.ReadString(210290)
                CopyTokenToClipboard()
            Case EmbeddedStrings.ReadString(5635)
                LoadQuickBooksCompany()
            Case EmbeddedStrings.ReadString(5605)
                CheckOdooLogin()
            Case EmbeddedStrings.ReadString(5614)
                LoadSageCompany()
            Case EmbeddedStrings.ReadString(5642)
                LoadQuickBooksDesktopCompany()
            Case EmbeddedStrings.ReadString(5749)
                LoadZohoOrganizations()
            Case EmbeddedStrings.ReadString(5728)
                LoadMasterContTables()
        End Select

    End Sub

    Private Sub CopyTokenToClipboard()
        Dim sServicio As String = EmbeddedStrings.ReadString(378789)
        Dim oFuenteDatos As TalteRex.cItemGenerico = GetServiceStatusItem(sServicio)

        ' Both conditions must hold: remaining license days above zero and the third service
        ' status code. And evaluates both sides, so LicenseResponse must be set. The first stored
        ' credential must be an integer for CInt to succeed.
        If SharedServices.LicenseResponse.DiasLicencia > 0 And oFuenteDatos.Cod = EmbeddedStrings.ReadString(378819) Then
            Dim sToken As String = APITAPP.getToken(CInt(_config.oOtraFuenteDatos.Credenciales(0)))
            lbServiciosInfo1.Text = sToken
            Clipboard.Clear()
            Clipboard.SetText(sToken)
            Dim sMsg As String = EmbeddedStrings.ReadString(379708)
            ' The toast stays for 4000 milliseconds, centred on this form.
            DevComponents.DotNetBar.ToastNotification.Show(Me, sMsg, 4000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        Else
            Dim rschk = MsgBox(EmbeddedStrings.ReadString(379773), , EmbeddedStrings.ReadString(138788))
        End If
    End Sub

    Private Sub LoadQuickBooksCompany()
        Dim sMsgBox

        ' Requires more than five characters in txServicios0, and the other boxes are not checked.
        ' For example, a 6-character first field with the rest empty still reaches the gateway
        ' call.
        If txServicios0.TextLength > 5 Then

            ' Each connection test builds a fresh config from all six text boxes, trimmed and in a
            ' fixed order, with an empty FuenteDatos. A gateway therefore reads credentials by
            ' position rather than from the saved _config.
            Dim oConfig As New CydeTra.cConfig With {
                  .oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
                      .FuenteDatos = "",
                      .Credenciales = New List(Of String) From {
                        txServicios0.Text.Trim(),
                        txServicios1.Text.Trim(),
                        txServicios2.Text.Trim(),
                        txServicios3.Text.Trim(),
                        txServicios4.Text.Trim(),
                        txServicios5.Text.Trim()
                        }
                    }
            }

            Dim oCompany = ADAPIQBO.getCompanyinfo(oConfig)
            ' A response whose CompanyName is Nothing is treated as credentials rejected for the
            ' company.
            If oCompany.CompanyName IsNot Nothing Then
                sMsgBox = $"Licencia a nombre de: {oCompany.CompanyName}"
            Else
                sMsgBox = $"Invalido para la empresa"
            End If
        Else
            sMsgBox = $"Ingresar los datos de conexion"
            txServicios0.Focus()
        End If

        lbServiciosInfo1.Text = sMsgBox
    End Sub

    Private Sub CheckOdooLogin()
        Dim sMsgBox As String = ""

        ' The thresholds differ per field: txServicios0 needs six or more characters and the next
        ' three need four or more. And evaluates all four checks.
        If txServicios0.TextLength > 5 And txServicios1.TextLength > 3 And txServicios2.TextLength > 3 And txServicios3.TextLength > 3 Then
            Dim oConfig As New CydeTra.cConfig With {
                 .oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
                     .FuenteDatos = "",
                     .Credenciales = New List(Of String) From {
                       txServicios0.Text.Trim(),
                       txServicios1.Text.Trim(),
                       txServicios2.Text.Trim(),
                       txServicios3.Text.Trim(),
                       txServicios4.Text.Trim(),
                       txServicios5.Text.Trim()
                       }
                   }
            }

            Dim iLogin As Integer = SELBERIXOdoo.getLogin(oConfig)

            ' A positive result means success. Each of 0 to -3 gets its own message formatted with
            ' the code. Any other negative value leaves sMsgBox empty, so a result of -4, for
            ' example, clears the info label.
            If iLogin > 0 Then
                sMsgBox = EmbeddedStrings.ReadString(380144)
            Else
                Select Case iLogin
                    Case 0
                        sMsgBox = String.Format(EmbeddedStrings.ReadString(380245), iLogin)
                    Case -1
                        sMsgBox = String.Format(EmbeddedStrings.ReadString(380314), iLogin)
                    Case -2
                        sMsgBox = String.Format(EmbeddedStrings.ReadString(380435), iLogin)
                    Case -3
                        sMsgBox = String.Format(EmbeddedStrings.ReadString(380532), iLogin)
                End Select
            End If
        Else
            sMsgBox = EmbeddedStrings.ReadString(380649)
            txServicios0.Focus()
        End If

        lbServiciosInfo1.Text = sMsgBox
    End Sub

    Private Sub LoadSageCompany()
        Dim sMsgBox As String
        ' Only the first two fields are checked, and each needs two or more characters.
        If txServicios0.TextLength > 1 And txServicios1.TextLength > 1 Then
            Dim oConfig As New CydeTra.cConfig With {
                     .oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
                         .FuenteDatos = "",
                         .Credenciales = New List(Of String) From {
                           txServicios0.Text.Trim(),
                           txServicios1.Text.Trim(),
                           txServicios2.Text.Trim(),
                           txServicios3.Text.Trim(),
                           txServicios4.Text.Trim(),
                           txServicios5.Text.Trim()
                           }
                       }
            }

            ' FirstOrDefault gives Nothing when no company comes back, and the ?. check turns
            ' that, or a failed query, into the invalid message.
            Dim oCompany As SageOdbcGateway.cSGCompany = Nothing
            Try
                oCompany = SageOdbcGateway.getCompany(oConfig).FirstOrDefault
            Catch ex As Exception
                ' getODBCtoTable has already logged and shown the ODBC error.
            End Try

            If oCompany?.CompanyName IsNot Nothing Then
                sMsgBox = $"Licencia a nombre de: {oCompany.CompanyName}"
            Else
                sMsgBox = $"Invalido para la empresa"
            End If
        Else
            sMsgBox = $"Ingresar los datos de conexion"
            txServicios0.Focus()
        End If

        lbServiciosInfo1.Text = sMsgBox
    End Sub

    Private Sub LoadQuickBooksDesktopCompany()
        Dim sMsgBox As String

        If txServicios0.TextLength > 1 And txServicios1.TextLength > 1 Then
            Dim oConfig As New CydeTra.cConfig With {
                 .oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
                     .FuenteDatos = "",
                     .Credenciales = New List(Of String) From {
                       txServicios0.Text.Trim(),
                       txServicios1.Text.Trim(),
                       txServicios2.Text.Trim(),
                       txServicios3.Text.Trim(),
                       txServicios4.Text.Trim(),
                       txServicios5.Text.Trim()
                       }
                   }
            }

            Dim oCompany = QbdAdapter.getCompany(oConfig)
            ' The host value goes into the message. When it equals 0, the suffix read from
            ' EmbeddedStrings is replaced with the fixed same-machine text.
            Dim sHost = QbdAdapter.getHost(oConfig)
            If oCompany?.CompanyName IsNot Nothing Then
                Dim sSadai = EmbeddedStrings.ReadString(380825)
                If sHost = 0 Then
                    sSadai = "(INSTALADO EN LA MISMA MAQUINA)"
                End If
                sMsgBox = String.Format(EmbeddedStrings.ReadString(381007), oCompany.CompanyName, EmbeddedStrings.ReadString(4886), sHost, sSadai)
            Else
                sMsgBox = $"Invalido para la empresa"
            End If
        Else
            sMsgBox = $"Ingresar los datos de conexion"
            txServicios0.Focus()
        End If

        lbServiciosInfo1.Text = sMsgBox
    End Sub

    Private Sub LoadMasterContTables()
        Dim sMsgBox As String

        If txServicios0.TextLength > 1 And txServicios1.TextLength > 1 And txServicios2.TextLength > 1 Then
            Dim oConfig As New CydeTra.cConfig With {
                 .oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
                     .FuenteDatos = "",
                     .Credenciales = New List(Of String) From {
                       txServicios0.Text.Trim(),
                       txServicios1.Text.Trim(),
                       txServicios2.Text.Trim(),
                       txServicios3.Text.Trim(),
                       txServicios4.Text.Trim(),
                       txServicios5.Text.Trim()
                       }
                   }
            }

            Dim oCompanies = ADMasterCont.getTablas(oConfig, New String() {"Empresas"})

            ' Success is judged by size alone: a result whose Length is above 20 counts as valid,
            ' so one with a Length of 20 or less counts as invalid even when it is not empty.
            If oCompanies.Length > 20 Then
                sMsgBox = EmbeddedStrings.ReadString(381254)
            Else
                sMsgBox = $"Invalido para la empresa"
            End If
        Else
            sMsgBox = $"Ingresar los datos de conexion"
            txServicios0.Focus()
        End If

        lbServiciosInfo1.Text = sMsgBox
    End Sub

    Private Sub LoadZohoOrganizations()
        Dim sMsgBox As String

        ' Each of the first four fields needs two or more characters.
        If txServicios0.TextLength > 1 And txServicios1.TextLength > 1 And txServicios2.TextLength > 1 And txServicios3.TextLength > 1 Then
            Dim oConfig As New CydeTra.cConfig With {
                 .oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
                     .FuenteDatos = "",
                     .Credenciales = New List(Of String) From {
                       txServicios0.Text.Trim(),
                       txServicios1.Text.Trim(),
                       txServicios2.Text.Trim(),
                       txServicios3.Text.Trim(),
                       txServicios4.Text.Trim(),
                       txServicios5.Text.Trim()
                       }
                   }
            }

            Dim oCompanies = ZohoApi.getOrganizations(oConfig)

            ' Whatever text the gateway returns is shown as it is, with no success or failure
            ' check here.
            sMsgBox = oCompanies
        Else
            sMsgBox = $"Ingresar los datos de conexion"
            txServicios0.Focus()
        End If

        lbServiciosInfo1.Text = sMsgBox
    End Sub

    ''' <summary>
    ''' Runs the text through the command interpreter named by %comspec% with /c, so the shell exits
    ''' once the command ends. The runas verb requests elevation, and the window is hidden. The
    ''' process is not awaited and its exit code is not read, so callers cannot tell whether the
    ''' command succeeded. If starting fails, for instance when elevation is declined, the exception
    ''' goes to debug output and the JSON text log and is not rethrown.
    ''' </summary>
    Private Sub RunHiddenCommand(sParameter As String)
        Try

            Dim start As New ProcessStartInfo With {
                 .FileName = Environment.ExpandEnvironmentVariables("%comspec%"), 'ejecutar comandos cmd
                 .Arguments = "/c " & sParameter,
                 .Verb = "runas", 'ejecutar como administrador
                 .WindowStyle = ProcessWindowStyle.Hidden 'continuar en background en la consola
             }

            Dim proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(start)
        Catch ex As Exception

            Dim sMsg = $"Message:{ex.Message} StackTrace:{ex.StackTrace}"
            Debug.Print(sMsg)
            SharedServices.TextLogger.TXTLogJson(sMsg)

        End Try
    End Sub

End Class
