' Stateless helpers that each take the shared cCydeTra context (oTransERP, oConfig, oRespProv) and
' either return it adjusted or act on it. Loading picks a data source from configuration. The tax
' helper computes a 3 percent levy on qualifying payments and may open a dialog. The exchange
' helper rescales amounts by Factor. The error and save helpers log, notify the user and may stop
' the spooler by clearing FiscalGlobals.SpoolerRunning. Most failures are logged and shown in a
' message box rather than rethrown.
Imports MiveZa
Imports TalteRex
Imports TalteRex.Extensiones

Namespace Global.App
Module FiscalTransactionHelpers
    ''' <summary>
    ''' Loads from FiscalDataLoader only when bOmitir is False and neither AnnualCloud nor
    ''' UsarOtraFuenteDatos is set; with UsarOtraFuenteDatos it uses SELBERIX, logging before and
    ''' after. Exceptions are logged and shown, not thrown, and oRespProv is replaced with
    ''' cRespProv.ctr whether or not loading succeeded.
    ''' </summary>
    Public Function RefreshFiscalData(ByVal oTF As CydeTra.cCydeTra, Optional bOmitir As Boolean = False) As CydeTra.cCydeTra
Dim oTrans As CydeTra.cTransERP = oTF.oTransERP
Dim oConfig As CydeTra.cConfig = oTF.oConfig
Try
If Not bOmitir And Not oConfig.AnnualCloud And Not oConfig.UsarOtraFuenteDatos Then
oTF = FiscalDataLoader.ObtenerDatosSA(oTF)
Else
If oConfig.AnnualCloud And Not bOmitir Then

ElseIf oConfig.UsarOtraFuenteDatos And Not bOmitir Then
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(304283), Now(), oTrans.NumeroD, oTrans.ONumero))

oTF = SELBERIX.getObtenerDatos(oTF)
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(304425), Now()))
End If
End If
Catch ex As Exception
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(10022), ex.Message, ex.StackTrace))
MsgBox(ex.Message, MsgBoxStyle.OkOnly, Title:=ProgramSettings.ProgramInfo.sNombre)
End Try
oTF.oRespProv = CydeTra.cRespProv.ctr
Return oTF
End Function

    Public Function ApplyIgtfTax(ByVal oTF As CydeTra.cCydeTra) As CydeTra.cCydeTra
Dim oTrans As CydeTra.cTransERP = oTF.oTransERP
' The null-conditional gives Nothing when iPagDesc is missing, which If treats as False, so the
' context comes back unchanged.
If oTrans.iPagDesc?.UsarIGTF Then
Dim oPagDesc As CydeTra.cIntrPagoImpFiscal = oTrans.iPagDesc
Dim MontoPay As Decimal = Decimal.Zero
If oTrans.lPays?.Count > 0 Then
' Only payments flagged IGTF count toward this base.
MontoPay = oTrans.lPays.Where(Function(oPay) oPay.IGTF).Select(Function(oPay) oPay.PagoMonto).Sum
End If
Dim ImpuestoMonto As Decimal = Decimal.Zero
If oTrans.lTAXES?.Count > 0 Then
' Sums the taxable bases of tax lines whose code matches one embedded code.
ImpuestoMonto = oTrans.lTAXES.Where(Function(oTax) oTax.CodTaxs = EmbeddedStrings.ReadString(333430)).Select(Function(oTax) oTax.TGravable).Sum
End If
Dim ActivoBaseIGTF As Decimal = Decimal.Zero
If ImpuestoMonto = Decimal.Zero And ActivoBaseIGTF = Decimal.Zero And MontoPay > Decimal.Zero And oPagDesc.ActTransaccionIGTF Then

' The base is capped at the transaction total: MontoPay 150 with MtoTotal 120 gives base 120 and
' MtoIGTF 3.6.
MontoPay = If(MontoPay > oTrans.MtoTotal, oTrans.MtoTotal, MontoPay)
oTrans.TGravableIGTF = MontoPay
oTrans.MtoIGTF = (MontoPay * 3) / 100
Using oFormX As New FrmIGTF
oFormX.FiscalApp = oTF
Dim oDialogResult As DialogResult = oFormX.ShowDialog
Dim cTrans As CydeTra.cTransERP = oTF.oTransERP
oFormX.Close()
oTrans.CancelE = cTrans.CancelE
oTrans.lPays = cTrans.lPays
End Using
Else
' Payments are the base only when there is no tax base; otherwise the tax base wins, e.g.
' ImpuestoMonto 200 gives MtoIGTF 6. If every source is zero, MtoIGTF is recomputed from the
' existing TGravableIGTF.
If MontoPay > Decimal.Zero And ImpuestoMonto = Decimal.Zero And ActivoBaseIGTF = Decimal.Zero Then
oTrans.TGravableIGTF = MontoPay
ElseIf ImpuestoMonto > Decimal.Zero Then
oTrans.TGravableIGTF = ImpuestoMonto
ElseIf ActivoBaseIGTF > Decimal.Zero Then
oTrans.TGravableIGTF = ActivoBaseIGTF
End If
oTrans.MtoIGTF = (oTrans.TGravableIGTF * 3) / 100
End If
End If
oTF.oTransERP = oTrans
Return oTF
End Function

    Public Function LoadTopes(ByVal oConfig As CydeTra.cConfig) As CydeTra.cTopes
' Limits are fetched from the catalog only when no oFactElec is configured; otherwise, or after a
' logged and shown exception, Nothing is returned.
If oConfig?.oFactElec Is Nothing Then
Try
Return FiscalCatalog.getTopes(oConfig.sModel, oConfig)
Catch ex As Exception
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(10022), ex.Message, ex.StackTrace))
MsgBox(ex.Message, MsgBoxStyle.OkOnly, Title:=ProgramSettings.ProgramInfo.sNombre & EmbeddedStrings.ReadString(304508))
End Try
Else
Return Nothing
End If
Return Nothing
End Function

    Public Function ApplyExchangeFactor(ByVal oTF As CydeTra.cCydeTra) As CydeTra.cCydeTra
Dim oTrans As CydeTra.cTransERP = oTF.oTransERP
Dim oConfig As CydeTra.cConfig = oTF.oConfig
' Amounts are multiplied only when Factor is above 1; a factor of 1 or less leaves the transaction
' as is and writes a message containing the factor into WSRespuesta.
If oConfig.MutiplicarFactor Then
If oTrans.Factor > Decimal.One Then
oTF.oTransERP = TransactionAdjuster.FactorMultiplicador(oTrans)
Else
oTF.oRespProv.WSRespuesta = String.Format(EmbeddedStrings.ReadString(304529), oTrans.Factor)
End If
End If
' For one country code, a client with EsMoneda = 1 and Factor above 1 has amounts divided; both
' checks read Factor from the oTrans captured at entry.
Select Case oConfig.CodPais
Case EmbeddedStrings.ReadString(74757)
If oTrans.oClient.EsMoneda = 1 And oTrans.Factor > Decimal.One Then
oTF.oTransERP = TransactionAdjuster.FactorDividir(oTrans)
End If
End Select
Return oTF
End Function

    Public Function BuildDiscountMessage(ByVal oTF As CydeTra.cCydeTra) As String
Dim oTrans As CydeTra.cTransERP = oTF.oTransERP
Dim oConfig As CydeTra.cConfig = oTF.oConfig
Try
Dim MontoItemsOri As Decimal = oTrans.MontoItemsOri
Dim MontoTransOri As Decimal = oTrans.MontoOri
If oTrans.Descuentos > Decimal.Zero Then
' The first matching Case wins, so discounts are added back to the original total only for
' VersionAnnual of at least 9000300 with MontoVerdadero False.
Select Case True
Case oConfig.VersionAnnual < 9000300 Or oConfig.MontoVerdadero
MontoTransOri = oTrans.MontoOri
Case Not oConfig.VersionAnnual < 9000300
MontoTransOri = oTrans.MontoOri + oTrans.DescuentosOri
End Select
End If
' Keeps items with a nonzero discount whose PriceO minus the absolute discount still exceeds
' Precio: PriceO 100, Descuento -10, Precio 85 leaves a gap of 5.
Dim lItemsDescuentos As List(Of CydeTra.cItemTrans) = oTrans.lItemsTrans.Where(Function(x) Math.Abs(x.Descuento) > Decimal.Zero AndAlso (Convert.ToDouble((x.PriceO - Math.Abs(x.Descuento)) - x.Precio) > 0.0)).ToList
If lItemsDescuentos.Count > 0 Then
Return EmbeddedStrings.ReadString(304683) + String.Join(EmbeddedStrings.ReadString(144611), lItemsDescuentos.Select(Function(x) String.Format(EmbeddedStrings.ReadString(418777), x.CodItem, x.Descrip1, x.PriceO, x.Descuento, x.Precio, (x.PriceO - Math.Abs(x.Descuento)) - x.Precio)))
Else
' With no such items, a message appears only when the transaction total exceeds the item total by
' more than 1; otherwise, and after an exception, an empty string is returned.
If MontoTransOri - MontoItemsOri > Decimal.One Then
Return String.Format(EmbeddedStrings.ReadString(304817), MontoItemsOri.stNum, MontoTransOri.stNum)
End If
End If
Catch ex As Exception
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(304949), ex.Message, ex.StackTrace))
MsgBox(ex.Message, MsgBoxStyle.OkOnly, Title:=ProgramSettings.ProgramInfo.sNombre)
End Try
Return ""
End Function

    Public Sub ReportFiscalError(ByVal oTF As CydeTra.cCydeTra)
Dim oTrans As CydeTra.cTransERP = oTF.oTransERP
Dim oConfig As CydeTra.cConfig = oTF.oConfig
Dim oRR As CydeTra.cRespProv = oTF.oRespProv
Dim sTransError As String = If(oTrans.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(305023), EmbeddedStrings.ReadString(305016))
Dim sMsgError As String = String.Format(EmbeddedStrings.ReadString(305030), oConfig.CodPais, oConfig.CodFabricante, sTransError, oTrans.NumeroD)
Dim sEnviaFactura As String = EmbeddedStrings.ReadString(305071)
If oTrans.ReEnvio Then
JSON.subCrearAuditoriaJson(oTF)
sEnviaFactura = EmbeddedStrings.ReadString(305198)
End If
' The error is recorded through putErrorFact only when the response is not waiting; a waiting
' response clears the resend text instead.
If Not oRR.EnEspera Then
SpoolerQueries.putErrorFact(oTF)
Else
sEnviaFactura = ""
End If
' Without a service response, the message follows how far printing got. With no opening, it adds
' generic text, the printer-limit detail for TopeImpresora 1 to 3 and any exception text. With an
' opening but no detail, it is replaced by the failing item code and line. With detail but no
' closing, it is replaced by closing text.
If String.IsNullOrEmpty(oRR.WSRespuesta) Then
If Not oRR.Apertura And Not oRR.Detalle And Not oRR.Cierre Then
sMsgError &= EmbeddedStrings.ReadString(305305)
Select Case oRR.TopeImpresora
Case 1
sMsgError &= EmbeddedStrings.ReadString(305354)
Case 2
sMsgError &= EmbeddedStrings.ReadString(305417)
Case 3
sMsgError &= EmbeddedStrings.ReadString(305490)
End Select
If oRR.ExceptionMensaje.Length > 0 Then
sMsgError &= String.Format(EmbeddedStrings.ReadString(305547), oRR.ExceptionMensaje)
End If
ElseIf Not oRR.Detalle And Not oRR.Cierre Then
sMsgError = String.Format(EmbeddedStrings.ReadString(305558), sTransError, oTrans.NumeroD, oRR.item.CodigoItem, oRR.item.NroLinea)
ElseIf Not oRR.Cierre Then
sMsgError = EmbeddedStrings.ReadString(305681)
End If
Else
sMsgError &= oRR.WSRespuesta
End If
sMsgError &= String.Format(EmbeddedStrings.ReadString(305732), sEnviaFactura, FiscalGlobals.LastResponse)
' Only the user copy swaps one embedded separator for another; the log keeps the original text.
Dim sMsgUser As String = sMsgError.Replace(EmbeddedStrings.ReadString(144611), EmbeddedStrings.ReadString(4886))

Call SharedServices.TextLogger.TXTLogJson(sMsgError)
' Resends always get a plain OK box even when NoNotificarError is set; other errors get a Yes/No
' prompt unless notifications are disabled.
If Not oConfig.NoNotificarError Or oTrans.ReEnvio Then
If oTrans.ReEnvio Then
MsgBox(sMsgUser, MsgBoxStyle.OkOnly, ProgramSettings.ProgramInfo.sNombre)
Else
sMsgUser &= EmbeddedStrings.ReadString(305753)
' No is the default button, and choosing it sets SpoolerRunning to False.
If MsgBox(sMsgUser, vbYesNo + vbDefaultButton2, ProgramSettings.ProgramInfo.sNombre) = vbNo Then
FiscalGlobals.SpoolerRunning = False
End If
End If
End If
End Sub

    Public Sub SaveTransaction(ByVal oTF As CydeTra.cCydeTra)
Dim oTrans As CydeTra.cTransERP = oTF.oTransERP
Dim oConfig As CydeTra.cConfig = oTF.oConfig
If oConfig.UsarOtraFuenteDatos Then
' The catalog entry whose Cod matches the configured source decides the path; ValorD = 1 marks it
' as a database-type source.
Dim bTipoBD As Boolean = FiscalCatalog.getFuentesDatos.Where(Function(x) x.Cod = oConfig.oOtraFuenteDatos.FuenteDatos).FirstOrDefault.ValorD = 1
If bTipoBD Then
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(305965), DateAndTime.Now))
Dim oResp As cRespTran = SpoolerQueries.putTransaccion(oTrans)
' A failed save stops the spooler only for one specific source code; other sources just log the
' result.
If oResp.EsError And oConfig.oOtraFuenteDatos.FuenteDatos = EmbeddedStrings.ReadString(5614) Then
MsgBox(oResp.ErrorMsg, Title:=EmbeddedStrings.ReadString(306070))
FiscalGlobals.SpoolerRunning = False
End If

Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(306109), oResp.EsError, oResp.ErrorMsg))

' For another source, after a successful fiscal response, the file named from the first credential
' and ONumero is moved, overwriting any existing target.
If oConfig.oOtraFuenteDatos.FuenteDatos = EmbeddedStrings.ReadString(306216) And Not oTF.oRespProv.EsError Then
Dim NumeroD As String = oTrans.ONumero
Dim Archivo As String = oConfig.oOtraFuenteDatos.Credenciales(0)
My.Computer.FileSystem.MoveFile(String.Format(EmbeddedStrings.ReadString(306231), Archivo, NumeroD), String.Format(EmbeddedStrings.ReadString(306264), Archivo, NumeroD), True)
End If
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(306301), Now))
End If
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(306400), Now))
' Runs for every configuration that uses another data source, whatever bTipoBD is.
Dim oResp2 As Boolean = SELBERIX.putTransaccion(oTF)
Call SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(306517), Now))
End If
End Sub
End Module
End Namespace
