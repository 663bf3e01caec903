' Writes audit copies of a transaction as indented JSON and replays a transaction stored in a JSON
' file. The audit file name comes from the log path, the application id, the invoice type and the
' document number. Replay loads the file, overlays the caller's printer settings, then hands the
' object to ProcessTransaction. Both routines log errors instead of rethrowing them.
Option Explicit On
Option Strict Off
Imports Newtonsoft.Json
Imports CydeTra
Imports App

Public Class JSON

    Public Shared Sub subCrearAuditoriaJson(ByVal oTF As cCydeTra)

        Dim otrans As cTransERP = oTF.oTransERP

        Try

            ' Keeps only digits, so "A-00123" becomes "00123".
            Dim Serie As String = System.Text.RegularExpressions.Regex.Replace(otrans.NumeroD, "[^0-9]", "")

            ' With TipoFac "FAC", this gives "<ErrorLogPath>\AudFac\<IniApp>_FAC_00123.json".
            Dim Archivo As String = (String.Format("{0}\AudFac\{1}_{2}_{3}.json", ErrorLogPath, ProgramInfo.IniApp, otrans.TipoFac, Serie))

            ' Properties that are Nothing are left out of the written JSON.
            TextLogger.WriteTextFile(Archivo, JsonConvert.SerializeObject(oTF, Newtonsoft.Json.Formatting.Indented, New JsonSerializerSettings With {.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore}))

            If Left(My.Computer.Name, 6) = "Nornenia" Or AuditEnabled Then

                ' Because of the null-conditional chain, no response file is written when oTF,
                ' oRespProv or WSObjeto is Nothing.
                If Not IsNothing(oTF?.oRespProv?.WSObjeto) Then

                    Dim obj = oTF.oRespProv?.WSObjeto
                    ' Only dashes are removed here; the "_Resp" suffix keeps this name apart
                    ' from the transaction copy's name.
                    Archivo = (String.Format("{0}\AudFac\{1}_{2}_{3}_Resp.json", ErrorLogPath, ProgramInfo.IniApp, otrans.TipoFac, otrans.NumeroD.Replace("-", "")))
                    TextLogger.WriteTextFile(Archivo, JsonConvert.SerializeObject(obj, Newtonsoft.Json.Formatting.Indented, New JsonSerializerSettings With {.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore}))
                End If
            End If

        Catch ex As Exception
            TextLogger.TXTLogJson($"Ocurrió un error en el Proceso de Serealización del Objeto oTF - {ex.Message} {ex.StackTrace}")
        End Try

    End Sub

    Public Shared Sub subPrintJson(ByVal oConfig As cConfig, ByVal sFiles As String)

        Dim oTF As New cCydeTra

        Try

            ' The deserialized object replaces the empty instance created above.
            oTF = JsonConvert.DeserializeObject(Of cCydeTra)(My.Computer.FileSystem.ReadAllText(sFiles))

            ' Port, manufacturer code, MaxSt and prefix come from the current configuration rather
            ' than from the file, so replay prints with the caller's settings.
            With oTF.oConfig
                .CodFabricante = oConfig.CodFabricante
                .Puerto = oConfig.Puerto
                .MaxSt = FiscalCatalog.getMaxSt(PrinterModel, oConfig)
                .Archivo = sFiles
                .PrefijoPVenta = SpoolerQueries.getPrefijoFacturaPuntoVentas(oConfig)
            End With

            Dim Respuesta As Boolean = ProcessTransaction(oTF, True)

        Catch ex As Exception
            TextLogger.TXTLogJson($"Ocurrió un error al intentar deserializar el JSON - {ex.Message} {ex.StackTrace}")
        End Try

    End Sub

End Class
