' Picks the license type, program id and application key for the current configuration, then
' builds a license request and submits it. RegisterLicense calls ConfigureProgramState first, so
' ProgramSettings.ProgramInfo is settled before it goes into SharedServices.LicenseData. The two
' subs share state only through those module-level holders. The request is sent only when the
' printer serial is long enough or electronic invoicing is configured; otherwise the user is shown
' the serial.
Imports MiveZa
Imports TalteRex.Apis
Imports TalteRex.Cadenas
Imports TalteRex.Varios
Imports TalteRex.Encriptar
Imports TalteRex.Windows
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports TalteRex
Imports System.ServiceProcess
Imports System.Reflection
Imports TalteRex.Servicios
Imports TalteRex.DiskIds.cDisk
Imports TalteRex.DiskIds

Imports TalteRex.Licencias
Imports System.Text.RegularExpressions
Namespace Global.App
    Module LicenseSetup

        ''' <summary>
        ''' The blocks run in order, and each later match overwrites earlier values: country, then
        ''' electronic invoicing, then manufacturer, then other data source. For example, CodPais
        ''' "VE" with oFactElec set ends at type 1, "Totalpad", 334621, unless CodFabricante is
        ''' "VMX", which resets it to type 1, "ObnoLia", 364215.
        ''' </summary>
        Public Sub ConfigureProgramState(ByVal config As CydeTra.cConfig)

            ProgramSettings.ProgramInfo.Tipo_Licencia = 2
            ProgramSettings.ProgramInfo.ID_Programa = 364215
            ProgramSettings.ProgramInfo.IniApp = "ObnoLia"

            Select Case config.CodPais

                Case "VE"
                    ProgramSettings.ProgramInfo.IniApp = "ObnoLiaVe"
                    ProgramSettings.ProgramInfo.ID_Programa = 391780

            End Select

            If Not IsNothing(config.oFactElec) Then
                ProgramSettings.ProgramInfo.Tipo_Licencia = 1
                ProgramSettings.ProgramInfo.IniApp = "Totalpad"
                ProgramSettings.ProgramInfo.ID_Programa = 334593

                Select Case config.CodPais

                    Case "RD"
                        ProgramSettings.ProgramInfo.ID_Programa = 334614

                    Case "VE"
                        ProgramSettings.ProgramInfo.ID_Programa = 334621

                    Case "US"
                        ProgramSettings.ProgramInfo.ID_Programa = 391794

                End Select
            End If

            Select Case config.CodFabricante

                ' These manufacturers replace whatever the country and electronic invoicing blocks
                ' chose, but the data-source block below can still override them.
                Case "CYTAVIA", "VMX", "DFC"

                    ProgramSettings.ProgramInfo.Tipo_Licencia = 1
                    ProgramSettings.ProgramInfo.ID_Programa = 364215
                    ProgramSettings.ProgramInfo.IniApp = "ObnoLia"

            End Select


            ' Both an other data source and electronic invoicing are required, and because this
            ' block runs last its values take precedence over all earlier choices.
            If (config.UsarOtraFuenteDatos) And config.oFactElec IsNot Nothing Then

                ProgramSettings.ProgramInfo.Tipo_Licencia = 3
                ProgramSettings.ProgramInfo.ID_Programa = 334600
                ProgramSettings.ProgramInfo.IniApp = "Totalpad"

                Select Case config.oOtraFuenteDatos.FuenteDatos
                    Case "Siscons", "Pluscon X", "BasNubes", "Tusistemas", "Synergy", "SiscKardex"
                        ProgramSettings.ProgramInfo.ID_Programa = 334607
                    ' Any other source name keeps 334600.
                    Case Else

                End Select

                ' "US" replaces the source-based id chosen just above.
                Select Case config.CodPais

                    Case "US"
                        ProgramSettings.ProgramInfo.ID_Programa = 391801

                End Select

            End If
        End Sub

        Public Sub RegisterLicense(ByVal config As CydeTra.cConfig, ByVal verifyLicense As Boolean)

            Call ConfigureProgramState(config)

            ' A new object is created on every call, so no fields carry over from an earlier
            ' registration.
            SharedServices.LicenseData = New cLicDat
            SharedServices.LicenseData.sSerialIF = ""

            Dim sId As String
            ' The fiscal id is uppercased and stripped of anything not a letter or digit, so
            ' "J-1234-5" becomes "J12345".
            sId = Regex.Replace(PrinterDispatcher.GetFiscalId(config).ToUpper(), "[^a-zA-Z0-9]", "")

            With SharedServices.LicenseData

                ' This must follow ConfigureProgramState so that the request carries the chosen
                ' type and id.
                .DatosProg = ProgramSettings.ProgramInfo
                .sDescrip = SharedServices.ConnectorPrimary.getDatosLicenciaSA.Descrip
                .sSerialIF = PrinterDispatcher.GetFormattedSerialNumber(config)
                .sId = sId
                .sCodSucu = config.CodSucu

            End With

            SharedServices.TextLogger.TXTLogJson(String.Format("Licencia Tipo: {0}, Serial: {1}, Id: {2}", ProgramSettings.ProgramInfo.Tipo_Licencia, SharedServices.LicenseData.sSerialIF, SharedServices.LicenseData.sId))

            If config.UsarOtraFuenteDatos Then

                Dim oT3 As cLicT3

                oT3 = SharedServices.ConnectorPrimary.getLicenciaTipo3()

                ' Only Descrip and Id are taken from the connector's result into a new instance.
                SharedServices.LicenseData.oT3 = New cLicT3 With {
                    .Descrip = oT3.Descrip,
                    .Id = oT3.Id
                }

            End If

            ' The request is sent when the serial has at least 10 characters or when electronic
            ' invoicing is set. A 9-character serial without oFactElec instead triggers the
            ' message below.
            If SharedServices.LicenseData.sSerialIF.Length >= 10 Or IsNothing(config.oFactElec) = False Then

                SharedServices.LicenseData.DatosProg.sConexObnolia = SharedServices.ConnectorPrimary.sConexObnolia

                SharedServices.LicenseData.bVeriLic = verifyLicense

                ' If the call throws, LicenseResponse is left unassigned and the sub returns
                ' normally.
                Try
                    SharedServices.LicenseResponse = SharedServices.License.fnObnoLiaLic(SharedServices.LicenseData)
                Catch ex As Exception
                End Try

            Else
                MsgBox(String.Format("Debe Ingresar este Serial {0}", SharedServices.LicenseData.sSerialIF), MsgBoxStyle.OkOnly, ProgramSettings.ProgramInfo.sNombre)
            End If

        End Sub


    End Module


End Namespace
