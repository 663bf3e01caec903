' Fetches transaction headers either from a configured alternative data source or from the default
' SAFACT query, and keeps compressed JSON snapshots of a transaction in two stores, ADIFTrans and
' SQLlite. putTotalApp_IFTrans writes the same snapshot to both stores under one FechaTicks key.
' syncTotalApp_IFTrans then reconciles the stores by that key, copying whichever records each side
' lacks.
Imports CydeTra

Public Class ADHibrid
	''' <summary>
	''' Any exception is logged and turns the result into an empty list, so callers get no exception
	''' from this method.
	''' </summary>
	Public Shared Function getHDoc(oConfig As cConfig, oTrans As cTransaccion) As List(Of cTransERP)
		Dim oRet As List(Of cTransERP) = New List(Of cTransERP)
		Try
			If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.TXTLogJson($"Usar hibrido: {Now}")
			Dim errorCon As Boolean = False
			If (oConfig.UsarOtraFuenteDatos And Not oTrans.ErrorIF) Then
				Select Case oConfig.oOtraFuenteDatos.FuenteDatos
					Case SELBERIX.cnASAlegra
						oRet = SELBERIXAlegra.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASADOdoo
						oRet = SELBERIXOdoo.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASADSAGESQL
						oRet = SageOdbcGateway.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASAQBO
						oRet = ADAPIQBO.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASIQBD
						oRet = QbdAdapter.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASADSAPSQL
						oRet = ADSAPSQL.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASADHANAODBC
						oRet = ADHANAODBC.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASAOfiBarman
						oRet = ADOfiBarman.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnApiCredPA
						oRet = APICredPA.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnApiAppan
						oRet = ADAPPAN.getEncabezados(oConfig)
					Case SELBERIX.cnASAMasterCont
						oRet = ADMasterCont.getEncabezados(oConfig, oTrans)
					Case SELBERIX.cnASAZoho
						oRet = ZohoApi.getEncabezados(oConfig, oTrans)
				End Select
			Else
				' This branch also covers an enabled alternative source when ErrorIF is set.
				oRet = SpoolerQueries.getSAFACT(oConfig, oTrans)
			End If
		Catch ex As Exception
			App.SharedServices.TextLogger.TXTLogJson($"Error getHDoc: {ex.Message} - {ex.StackTrace}")

			oRet = New List(Of cTransERP)
		End Try
		If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.TXTLogJson($"Retornando desde hibrido: {oRet.Count} {Now}")

		Return oRet
	End Function

	''' <summary>
	''' Both base64 payloads are blanked before serialization, which keeps them out of the stored
	''' JSON. They are restored at the end so the caller's object comes back unchanged.
	''' </summary>
	Public Shared Sub putTotalApp_IFTrans(ByRef oTF As cCydeTra)
		Dim XMLBase64Bytes As String = oTF.oRespProv.XMLBase64Bytes
		Dim TransBase64Bytes As String = oTF.oRespProv.TransBase64Bytes
		oTF.oRespProv.XMLBase64Bytes = ""
		oTF.oRespProv.TransBase64Bytes = ""
		Dim Estacion As String = System.Environment.MachineName
		' These ticks become the record key that syncTotalApp_IFTrans later matches across the two
		' stores.
		Dim FechaTicks As Int64 = Now.Ticks
		Dim oTFJson As String = CydeTra.Extensiones.Extensiones.toJson(oTF)
		Dim oTFJZ As String = ZipHelper.ComprimirString(oTFJson)
		App.SharedServices.TextLogger.TXTLogJson($"putTotalApp_IFTrans: {Now}")
		Dim o As Object = ADIFTrans.putTotalApp_IFTrans(FechaTicks, Estacion, oTFJZ)
		Dim oLITE As Object = SQLlite.putTotalApp_IFTrans(FechaTicks, Estacion, oTFJZ)
		App.SharedServices.TextLogger.TXTLogJson($"putTotalApp_IFTrans Retorno: {Now} -  SQLlite {o} SQLlite {oLITE}")
		oTF.oRespProv.XMLBase64Bytes = XMLBase64Bytes
		oTF.oRespProv.TransBase64Bytes = TransBase64Bytes
	End Sub
	Public Shared Sub syncTotalApp_IFTrans()
		SQLlite.CrearBaseDeDatos()
		Dim Estacion As String = System.Environment.MachineName
		App.SharedServices.TextLogger.TXTLogJson($"getTotalApp_IFTrans: {Now}")
		Dim oListDestino As List(Of cTotalApp_IFTrans) = ADIFTrans.getTotalApp_IFTrans(Estacion)
		Dim oListOrigen As List(Of cTotalApp_IFTrans) = SQLlite.getTotalApp_IFTrans()
		Dim pObjetosPorCrear = oListDestino.Where(Function(p) Not oListOrigen.Any(Function(o) o.FechaTicks = p.FechaTicks)).Select(Function(p) p.FechaTicks).ToList()
		Dim oObjetosPorCrear As List(Of Int64) = oListOrigen.Where(Function(p) Not oListDestino.Any(Function(o) o.FechaTicks = p.FechaTicks)).Select(Function(p) p.FechaTicks).ToList()

		If pObjetosPorCrear.Count > 0 Then
			Dim ListD As List(Of cTotalApp_IFTrans) = ADIFTrans.getTotalApp_IFTrans(pObjetosPorCrear)
			For Each o As cTotalApp_IFTrans In ListD
				SQLlite.putTotalApp_IFTrans(o)
			Next
		End If
		If oObjetosPorCrear.Count > 0 Then
			Dim ListD As List(Of cTotalApp_IFTrans) = SQLlite.getTotalApp_IFTrans(oObjetosPorCrear)
			For Each o As cTotalApp_IFTrans In ListD
				o.Estacion = Estacion
				ADIFTrans.putTotalApp_IFTrans(o)
			Next
		End If
		App.SharedServices.TextLogger.TXTLogJson($"syncTotalApp_IFTrans Retorno: {Now} - Crear:{pObjetosPorCrear} Actualizar: {oObjetosPorCrear}")

	End Sub

End Class
