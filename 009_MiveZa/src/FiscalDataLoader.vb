' Fills an ERP transaction with the extra data needed for printing and electronic invoicing, then
' applies rules for specific countries. Related records are loaded one by one into oTransERP, with
' a log entry after each load. The order matters: the client, payments and header taxes must be
' loaded before the country rules read ID3, lPays and lTAXES. The same container that was passed
' in is returned.
Imports TalteRex.Extensiones

Public Class FiscalDataLoader

    Public Shared Function ObtenerDatosSA(ByRef oTF As CydeTra.cCydeTra) As CydeTra.cCydeTra

        Dim oTransERP = oTF.oTransERP
        Dim oConfig = oTF.oConfig

        App.SharedServices.TextLogger.TXTLogJson($"Datos Adicionales {Now()} Factura : {oTransERP.NumeroD} Nro Control: {oTransERP.ONumero} Inicio")
        oTransERP.oClient = SpoolerQueries.getClient(oTransERP)
        App.SharedServices.TextLogger.TXTLogJson($"Datos Cliente {Now()}")
        oTransERP.lItemsTrans = SpoolerQueries.getITEMFAC(oTransERP)
        App.SharedServices.TextLogger.TXTLogJson($"Items de factura {Now()}")
        oTransERP.lTAXES = SpoolerQueries.getSATAXVTA(oTransERP)
        App.SharedServices.TextLogger.TXTLogJson($"Imp. por linea Encabezado {Now()}")
        oTransERP.lItemsTax = SpoolerQueries.getSATAXITF(oTransERP)
        App.SharedServices.TextLogger.TXTLogJson($"Imp. por linea detalle {Now()}")
        oTransERP.lItemsSerials = SpoolerQueries.getSASEPRFAC(oTransERP)
        App.SharedServices.TextLogger.TXTLogJson($"Serial de productos {Now()}")
        ' This is the only query here that receives the whole container instead of oTransERP, so
        ' it can also read configuration data.
        oTransERP.lPays = SpoolerQueries.getSAIPAVTA(oTF)
        App.SharedServices.TextLogger.TXTLogJson($"Formas de pagos {Now()}")
        oTransERP.oCompanyData = SpoolerQueries.getSACONF(oConfig.CodSucu)
        App.SharedServices.TextLogger.TXTLogJson($"Datos de la empresa {Now()}")
        oTransERP.ImprimirMerchant = ADVPos.getTaSpVpos(oTransERP)
        App.SharedServices.TextLogger.TXTLogJson($"Analizar Merchant {Now()}")
        ' The Count call needs the payment query to return a list, even an empty one, rather than
        ' Nothing.
        If oTransERP.lPays.Count > 0 Then
            App.SharedServices.TextLogger.TXTLogJson($"Analizar Formas de pagos (Vuelto) {oTransERP.lPays.Count}")
            ' Only payments with a positive Factor count toward the total. For example, payments
            ' of 50 and 30 with Factor 1 and one of 20 with Factor 0 give 80, so CancelE drops by
            ' 80 and CancelT rises by 80.
            Dim tPagos As Decimal = oTransERP.lPays.Where(Function(p) p.Factor > 0).Select(Function(p) p.PagoMonto).Sum()

            oTransERP.CancelE -= tPagos
            oTransERP.CancelT += tPagos
            App.SharedServices.TextLogger.TXTLogJson($"Analizar Formas de pagos (Vuelto) {Extensiones.stNum(tPagos)}")

        End If

        oTransERP.iPagDesc = App.PrinterDispatcher.LoadPaymentInterface()

        ' Country rules run only when electronic invoicing is configured. Any country code other
        ' than PAN, COL or CRC leaves the data unchanged.
        If Not oConfig.oFactElec Is Nothing Then
            Select Case oConfig.CodPais
                Case "PAN"
                    ' ID3 is split on dots into identification, check digit and class. "ABC.12.X"
                    ' gives "ABC", "12" and "X". Plain "ABC" keeps ID3 and sets the check digit to
                    ' -1 and the class to "".
                    Dim identificacion = oTransERP.oClient.ID3.Split(".")
                    oTransERP.oClient.ID3 = If(identificacion.Length > 0, identificacion(0), oTransERP.oClient.ID3)
                    oTransERP.oClient.DigitoVerificador = If(identificacion.Length > 1, identificacion(1), -1)
                    oTransERP.oClient.Clase = If(identificacion.Length > 2, identificacion(2), "")
                    oTransERP.oClient.EmailFEL = SpoolerQueries.getClientEmailFEL(oTransERP.oClient.CodClie)
                    oTransERP.lItemsTrans = PanItemUpdater.ActualizarCPBS(oTransERP.lItemsTrans)
                    If oTransERP.RetenIVA > 0 And oTransERP.oClient.TipoCli = 3 Then
                        ' Code 1 means the retention equals the whole tax amount, and code 2 means
                        ' it is partial. The retention is then added as an extra payment with
                        ' instrument type -7.
                        Dim code As Integer = If(oTransERP.RetenIVA = oTransERP.MontoImp, 1, 2)
                        Dim pPago As CydeTra.cPay = New CydeTra.cPay() With {.PagoCod = $"CHEQUE-{code.ToString()}", .PagoMonto = oTransERP.RetenIVA, .TipoIns = -7}
                        oTransERP.lPays.AddRange(New List(Of CydeTra.cPay) From {pPago})
                    End If
                Case "COL"
                    oTransERP.oClient = ADCOL.getSaclieColTransaccion(oTransERP.oClient)
                    App.SharedServices.TextLogger.TXTLogJson($"Datos Adicionales Colombia {Now()}")

                    ' A positive CancelI is replaced by the sum of the queried retentions. For
                    ' example, 100 becomes 90 for retentions of 60 and 30, or 0 when none are
                    ' found.
                    If oTransERP.CancelI > 0 Then

                        Dim lRetenciones As List(Of CydeTra.cRetencion) = SpoolerQueries.getRetenciones(oTransERP)
                        App.SharedServices.TextLogger.TXTLogJson($"Retenciones {Now()}")

                        If lRetenciones.Count > 0 Then
                            oTransERP.lRetenciones = lRetenciones
                            oTransERP.CancelI = lRetenciones.Select(Function(c) c.Monto).Sum()
                        Else
                            oTransERP.CancelI = 0
                        End If
                    End If

                    If oTransERP.RetenIVA > 0 Then
                        Dim tAllIva As Decimal = oTransERP.lTAXES.Where(Function(p) p.TipoIVA <> 0).Select(Function(p) p.Monto).Sum()
                        ' With IVA taxes of 100, a retention of 15 gives 15% and is kept, while 75
                        ' gives 75% and is cleared. If the IVA total is zero, the decimal division
                        ' throws.
                        Dim porcent As Decimal = Math.Round(oTransERP.RetenIVA * 100 / tAllIva, 2)
                        If porcent <> 15 Then
                            oTransERP.RetenIVA = 0
                        End If
                    End If

                    oTransERP.lItemsTrans = TransactionAdjuster.ActualizarUnidad(oTransERP.lItemsTrans)
                Case "CRC"
                    Dim oAdicionales As New CydeTra.cAdicionalesCR()

                    With oAdicionales
                        .lCodigoItemCr = CostaRicaDataAccess.getCodigoItemsCr(oTransERP)
                        .oExoneracionClienteCR = CostaRicaDataAccess.getDatosExoneracionCR(oTransERP)
                    End With

                    App.SharedServices.TextLogger.TXTLogJson($"Datos Adicionales Costa Rica {Now()}")

                    oTransERP.oAdicionalesCR = oAdicionales

                    ' MontoImp is set to 1 before the item-tax query runs again, and the new
                    ' result replaces the item-tax list loaded earlier.
                    oTransERP.MontoImp = 1
                    oTransERP.lItemsTax = SpoolerQueries.getSATAXITF(oTransERP)

            End Select

        End If

        If oTransERP.TipoFac = "NDC" Then
            ' The referenced document's Notas10 is overwritten with this transaction's notes.
            Dim oReferencia As CydeTra.cReferencia = SpoolerQueries.getNroNC(oTransERP)
            oReferencia.Notas10 = oTransERP.Notas10
            oTransERP.oReferencia = oReferencia
            App.SharedServices.TextLogger.TXTLogJson($"Nota de Credito Reglones {Now()}")
        End If

        oTF.oTransERP = oTransERP
        App.SharedServices.TextLogger.TXTLogJson($"Datos Adicionales {Now()} fin")

        Return oTF

    End Function

End Class
