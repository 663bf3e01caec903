' Loads and saves the application settings as indented JSON at the config file path. LoadConfig
' parses the file and fills in company, version and prefix data from database queries. It also
' moves older electronic-invoicing fields into their current form, and calls SaveConfig when a
' filled or changed value must persist. A database name that differs from the connection's, or a
' parse failure, deletes the config and payment files and restarts the application. SaveConfig
' sends control data through SpoolerQueries only when the station name is longer than one
' character, then writes the file.
Imports MiveZa
Namespace Global.App
Module ConfigStore
	' A data source that is to be replaced, and the source it is replaced with: their values are not visible in the
	' code (no source list names them), so each stands under its own name.
	Private Const cREPLACE As String = "REPLACE"
	Private Const cNC0 As String = "NC0"
	Public Sub SaveConfig(ByVal config As CydeTra.cConfig)
		Try
			If config.Estacion.Length > 1 Then
				SpoolerQueries.putControl(config)
			End If
			SharedServices.TextLogger.WriteTextFile(FiscalGlobals.ConfigFilePath, Newtonsoft.Json.JsonConvert.SerializeObject(config, Newtonsoft.Json.Formatting.Indented))
		Catch ex As Exception
			' Errors are logged and shown to the user but not rethrown, so a failed save leaves
			' the previous file in place.
			SharedServices.TextLogger.TXTLogJson($"Error Save Json {ex.Message}{ex.StackTrace}")
			MsgBox(ex.Message, , $"{ProgramSettings.ProgramInfo.sNombre} Save Json")
		End Try
	End Sub

	Public Function LoadConfig() As CydeTra.cConfig
		Dim saveRequired As Boolean = False
		Dim resetSettings As Boolean = False
		Dim oRet As New CydeTra.cConfig
		' With no file, the new default cConfig is returned unchanged and nothing is saved.
		If IO.File.Exists(FiscalGlobals.ConfigFilePath) Then
			Try

				' Only a settings file that cannot be parsed is treated as invalid and forces the
				' restart below.
				oRet = Newtonsoft.Json.JsonConvert.DeserializeObject(Of CydeTra.cConfig)(My.Computer.FileSystem.ReadAllText(FiscalGlobals.ConfigFilePath))
				If oRet.CodEsta.Count > 0 Then FiscalGlobals.StationCodesSql = oRet.CodEstaSQL
				Dim oInfoEmpresa As CydeTra.cCompanyData = SpoolerQueries.getSACONF("EXEDFS")
				oRet.AppInfo = SharedServices.ConnectorPrimary.getVersionProgramaCompleta(ProgramSettings.ProgramInfo)
				oRet.idFiscal = oInfoEmpresa.idFiscal
				oRet.VersionAnnual = oInfoEmpresa.idVersion

				' Older files keep the invoicing settings in FactElec; copying them into oFactElec
				' lets the rest of the method read one field.
				If IsNothing(oRet.oFactElec) AndAlso Not IsNothing(oRet.FactElec) Then
					oRet.oFactElec = oRet.FactElec
				End If

				If Not IsNothing(oRet.oFactElec) Then
					oRet.CodFabricante = oRet.oFactElec.Proveedor
					If IsNothing(oRet.oFactElec.TipoRepresentacionGrafica) Then
						' The older Boolean picks the type, for example True gives "HTML" and
						' False gives "TXT".
						oRet.oFactElec.TipoRepresentacionGrafica = If(oRet.oFactElec.RepresentacionGrafica, "HTML", "TXT")
					End If

					'tema certificados distintos pero solo nesesitamos un solo usuario y password
					If oRet.oFactElec.Credenciales.Count = 0 And Not IsNothing(oRet.oFactElec.Empresa) Then
						' Credenciales always holds the user first and the password second, and
						' the old fields are cleared so this runs once.
						oRet.oFactElec.Credenciales = New List(Of String) From {oRet.oFactElec.Empresa.Trim(), oRet.oFactElec.Password.Trim()}
						oRet.oFactElec.Empresa = ""
						oRet.oFactElec.Password = ""
					End If
				End If

				If oRet.BaseDatos.Length = 0 Then
					saveRequired = True
					oRet.BaseDatos = SharedServices.ConnectionParameters.db
				Else
					'Control Codigos diferentes
					If oRet.BaseDatos.ToUpper <> SharedServices.ConnectionParameters.db.ToUpper And Left(System.Net.Dns.GetHostName(), 6) <> "FELVEN" Then
						resetSettings = True
						SharedServices.TextLogger.TXTLogJson($"Empresa {oRet.BaseDatos} vs Reg {SharedServices.ConnectionParameters.db}")
						Dim iResult = MsgBox($"La empresa: {oRet.BaseDatos}, debería ser {SharedServices.ConnectionParameters.db}.",
							MsgBoxStyle.Exclamation, ProgramSettings.ProgramInfo.sNombre)
					End If
				End If

				If oRet.UsarOtraFuenteDatos Then
					If oRet.oOtraFuenteDatos?.FuenteDatos = cREPLACE Then

						oRet.oOtraFuenteDatos.FuenteDatos = cNC0
						SharedServices.ConnectionString = "DELETE FROM dbx.adm_newscmd"
						SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
						' Saving the changed source means the next load no longer finds cREPLACE,
						' so the delete does not run again.
						saveRequired = True
					End If
				End If

				oRet.lPrefijoFEL = SpoolerQueries.getPrefijos(oRet)

				' This only runs after a database mismatch, which already forces the restart, so
				' it just records and shows the prefix difference.
				If resetSettings Then
					Dim DefPrefijoPVenta = SpoolerQueries.getPrefijoFacturaPuntoVentas(oRet)
					If oRet.PrefijoPVenta.Length = 0 Then
						saveRequired = True
						oRet.PrefijoPVenta = DefPrefijoPVenta.ToUpper
					Else
						If oRet.PrefijoPVenta.ToUpper <> DefPrefijoPVenta.ToUpper Then
							resetSettings = True
							SharedServices.TextLogger.TXTLogJson($"PrefijoPVenta {oRet.PrefijoPVenta} vs DFS {DefPrefijoPVenta}")
							Dim iResult = MsgBox($"Prefijo de punto de venta: {oRet.PrefijoPVenta}, debería ser {DefPrefijoPVenta}.",
								MsgBoxStyle.Exclamation, ProgramSettings.ProgramInfo.sNombre)
						End If
					End If
				End If

				If saveRequired Then SaveConfig(oRet)
			Catch ex As Exception
				SharedServices.TextLogger.TXTLogJson($"Error JSON: {ex.Message} {ex.StackTrace}")
				' A null result or a JSON parse error forces the reset, while other errors only
				' log and return what was loaded.
				If IsNothing(oRet) OrElse TypeOf ex Is Newtonsoft.Json.JsonException Then resetSettings = True
			End Try
		End If
		If resetSettings Then
			IO.File.Delete(FiscalGlobals.ConfigFilePath)
			IO.File.Delete(FiscalGlobals.PaymentSetFilePath)
			Application.Restart()
			Application.ExitThread()
		End If
		Return oRet
	End Function

End Module
End Namespace
