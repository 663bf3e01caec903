' Turns an ERP transaction into an electronic sales document, sends it to a SOAP web service and
' reports the outcome as a cRespProv. putTransaccion is the entry point: getDocumento fills the
' document header from the transaction and calls the get* builders for buyer, payment, lines,
' taxes, discounts and extra fields; _Process then sends it. The shared client _ws is rebuilt on
' every send, reusing the previous client's binding. Tax building zeroes MtoTax on some cTax
' objects, so building again from the same transaction gives different bases and percentages.
Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports ICSharpCode.SharpZipLib.BZip2
Imports TalteRex.Extensiones
Imports CydeTra
Imports MiveZa.DispColEnviarDocumentos
Imports JalviMex

Public Class DispCol

    ''' <summary>
    ''' The two-argument If returns the AppSettings value when the key exists and otherwise the
    ''' built-in address; the production address below is chosen the same way.
    ''' </summary>
    Private Shared ReadOnly c_URL_DEVELOPMENT As String = If(System.Configuration.ConfigurationManager.AppSettings("DispCol.UrlDevelopment"), "https://pffe1.factura.com/WsEnviarDocumento.svc/basicHttp")
    Const c_URL_DEVELOPMENT_HTTPS As String = "https://pffe1.factura.com/WsEnviarDocumento.svc"
    Private Shared ReadOnly c_URL_PRODUCTION As String = If(System.Configuration.ConfigurationManager.AppSettings("DispCol.UrlProduction"), "https://api.fact.app/WsEnviarDocumento.svc/basicHttp")
    Const c_URL_PRODUCTION_HTTPS As String = "https://api.fact.app/WsEnviarDocumento.svc"
    ''' <summary>
    ''' Shared by all calls and replaced on each send, so its binding is the one the previous send
    ''' configured.
    ''' </summary>
    Private Shared _ws As New WsEnviarDocumentoClient

    ''' <summary>
    ''' Precondition: oDocumento is already fully built by getDocumento. Exceptions from the binding
    ''' cast or the service call propagate to putTransaccion.
    ''' </summary>
    Private Shared Function _Process(ByVal oTF As CydeTra.cCydeTra, ByVal oDocumento As felCabezaDocumento) As cRespProv
        ' Sets TLS 1.2 process-wide before any request is made.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Dim oT = oTF.oTransERP
        Dim oC = oTF.oConfig
        Dim oFE = oC.oFactElec

        ' The response carries the sent document in WSObjeto so callers can inspect exactly what
        ' was submitted.
        Dim oRP = cRespProv.ctr
        With oRP
            .CrearXML = False
            .Numero = oT.NumeroD
            .Impresora = oC.CodFabricante
            .WSObjeto = oDocumento
        End With

        ' Assumes the current client's binding is a BasicHttpBinding; any other binding throws
        ' InvalidCastException here.
        Dim oBH = DirectCast(_ws.Endpoint.Binding, ServiceModel.BasicHttpBinding)
        ' Raises the message and array limits to their maximum so that large responses are not
        ' rejected.
        Dim maxInt As Integer = Integer.MaxValue
        With oBH
            .MaxReceivedMessageSize = maxInt
            .MaxBufferSize = maxInt
            .ReaderQuotas.MaxArrayLength = maxInt
        End With
        ' Testeo on the electronic-invoice config selects the development endpoint.
        Dim url = If(oFE.Testeo, c_URL_DEVELOPMENT, c_URL_PRODUCTION)
        ' Transport security only for https addresses; a configured http address gets no security
        ' mode.
        oBH.Security.Mode = If(url.StartsWith("https"), ServiceModel.BasicHttpSecurityMode.Transport, ServiceModel.BasicHttpSecurityMode.None)
        ' The new client is built on the same binding object before the old one is aborted, so the
        ' mutated settings carry over; Abort drops the old channel without waiting.
        Dim oWsAnterior = _ws
        _ws = New WsEnviarDocumentoClient(oBH, New EndpointAddress(url))
        oWsAnterior.Abort()

        Const NL As String = vbNewLine
        Dim oRespuesta As DispColEnviarDocumentos.felRespuestaEnvio =
            _ws.enviarDocumento(oDocumento)

        ' IIf labels every type other than FAC as a credit note, debit variants included.
        Dim sRespuesta = $"{IIf(oT.TipoFac = "FAC", "Factura", "Nota de crédito")} {oT.NumeroD} {oRespuesta.estadoProceso.ToString} {oRespuesta.descripcionProceso}"

        Debug.Print(sRespuesta)

        ' Status 1 or 3 stores the returned cufe and its QR data; every other status appends each
        ' process message on its own line to the summary text.
        Select Case oRespuesta.estadoProceso
            Case 1, 3
                oRP.HaciendaRespuesta = oRespuesta.cufe
                oRP.ProveedorRespuesta = JalviMex.Datos.getQR(oTF, oRespuesta.cufe)
            Case Else
                If oRespuesta.listaMensajesProceso IsNot Nothing Then
                    Dim sMsg = NL
                    For Each oMP In oRespuesta.listaMensajesProceso
                        sMsg &= $"{oMP.descripcionMensaje} {NL}"
                    Next
                    sRespuesta &= sMsg
                End If
                oRP.WSRespuesta = sRespuesta
        End Select

        ' EsError depends only on HaciendaRespuesta, so a success status with an empty cufe still
        ' counts as an error.
        oRP.EsError = oRP.HaciendaRespuesta.Length <= 0
        Return oRP
    End Function
    ''' <summary>
    ''' Public entry. Any exception from building or sending becomes a cRespProv with Apertura False
    ''' and the exception message instead of being thrown.
    ''' </summary>
    Public Shared Function putTransaccion(ByVal oTF As CydeTra.cCydeTra) As cRespProv

        Dim oRP As cRespProv
        ' Created up front so WSObjeto is never Nothing; if getDocumento throws, the caller gets
        ' this empty document back.
        Dim oD As New felCabezaDocumento

        Try
            oD = getDocumento(oTF)
            oRP = _Process(oTF, oD)
        Catch ex As Exception
            Dim eRP As cRespProv = cRespProv.ctr
            With eRP
                .Apertura = False
                .ExceptionMensaje = ex.Message
                .WSObjeto = oD
            End With
            oRP = eRP
        End Try
        Return oRP
    End Function

    ''' <summary>
    ''' Builds the header with invoice values first, then overrides them for notes after the With
    ''' block.
    ''' </summary>
    Private Shared Function getDocumento(ByVal oTF As cCydeTra) As felCabezaDocumento

        Dim oT = oTF.oTransERP
        Dim aCred = oTF.oConfig.oFactElec.Credenciales

        Dim oD = New felCabezaDocumento
        With oD

            ' Removes the correlative prefix from the number, e.g. NumeroD "FE123" with prefix
            ' "FE" gives "123"; Replace removes every occurrence of the prefix, not just the
            ' leading one.
            .consecutivo = oT.NumeroD.Replace(oT.oCorrelativos.ValueStr, "")
            .fechafacturacionSpecified = True
            .fechafacturacion = DateTime.Now
            .prefijo = oT.oCorrelativos.ValueStr
            ' Credenciales is positional: 0 user, 1 password, 2 token, 3 company id, so it needs
            ' at least four entries.
            .usuario = aCred(0)
            .contrasenia = aCred(1)
            .token = aCred(2)
            .idEmpresaSpecified = True
            .idEmpresa = aCred(3)
            .aplicafel = "true"
            ' Matches the length of the array getDetalle returns, which has one entry per item.
            .cantidadLineas = oT.lItemsTrans.Count
            .codigoPlantillaPdf = 1
            .tipoOperacion = "10"
            .tipodocumento = "4"
            .version = "2.1"

            .listaAdquirentes = getAdquirente(oT)
            .listaMediosPagos = getMediosPago(oT)
            .listaDetalle = getDetalle(oT)
            .listaImpuestos = getImpuestosCabeza(oT)
            .listaDescuentos = getDescuentosCabeza(oT)
            .pago = getPago(oT)
            .tiponota = Nothing

            .codigovendedor = oT.CodVend
            .nombrevendedor = oT.DescVend
            .listaOrdenesCompras = New felOrdenCompra() {
                New felOrdenCompra() With {
                    .ordencompra = oT.OrdenC
            }
            }

            .listaCamposAdicionales = getCamposAdicionales(oT)
        End With

        ' Any TipoFac other than FAC is sent as a note; Notas10 = "DB" further switches the type,
        ' prefix and note codes to the debit variant.
        If oT.TipoFac <> "FAC" Then
            With oD
                .tipodocumento = "1"
                .tiponota = "2"
                If oT.Notas10 = "DB" Then
                    .tipodocumento = "6"
                    .prefijo = "DB"
                    .tiponota = "10"
                End If
                ' Only notes carry the referenced invoice.
                .listaFacturasModificadas = getDocRelacionados(oT)
            End With

        End If


        Return oD
    End Function
    ''' <summary>
    ''' Returns a one-element array. City and state codes are zero-padded, e.g. city 5001 becomes
    ''' "05001" and state 5 becomes "05". The two address lines are joined without a separator.
    ''' </summary>
    Private Shared Function getAdquirente(ByVal cT As cTransERP) As felAdquirente()
        Dim oFAQ = New felAdquirente

        With oFAQ
            .ciudad = cT.oClient.CiudadCod.ToString("00000")
            .descripcionCiudad = cT.oClient.CiudadDescrip
            .pais = "CO"
            .paisnombre = "Colombia"
            .departamento = cT.oClient.EstadoCod.ToString("00")
            .nombredepartamento = cT.oClient.EstadoDescrip
            .tipoPersona = "1"
            ' Converted through its string form, so TipoIdentificacion must print as an integer or
            ' CInt throws.
            .tipoIdentificacion = CInt(cT.oClient.oInfoCol.TipoIdentificacion.ToString())
            .email = cT.oClient.Email
            .nitProveedorTecnologico = "1111"
            .numeroIdentificacion = cT.oClient.ID3
            .digitoverificacion = cT.oClient.oInfoCol.DigitoVerificador
            .nombreCompleto = cT.Descrip
            .direccion = cT.Direc1 & cT.Direc2
            .tipoobligacion = cT.oClient.oInfoCol.ResponsabilidadesFiscales
            .regimen = cT.oClient.oInfoCol.RegimenFiscal
            .telefono = cT.Telef
            .codigoPostal = cT.oClient.ZipCode
        End With
        Dim aFAQ As felAdquirente() = {oFAQ}
        Return aFAQ
    End Function
    ''' <summary>
    ''' Builds one line per item, in item order. The array is sized to the item count, so aRetorno
    ''' is full when the loop ends.
    ''' </summary>
    Private Shared Function getDetalle(ByVal cT As cTransERP) As felDetalleDocumento()
        Dim bIVA = False

        Dim aRetorno(cT.lItemsTrans.Count - 1) As felDetalleDocumento

        Dim col = 0
        For Each oIT In cT.lItemsTrans
            bIVA = False

            'begin: Descripciones
            Dim aDesc As List(Of String) = oIT.DescripCompleta.SplitXChar(240).ToList
            Dim descripcion As String = aDesc(0)
            Dim descripcionAdicional As String = If(aDesc.Count <= 1, "", aDesc(1))
            'end: Descripciones


            Dim oDD As New felDetalleDocumento
            With oDD
                .cantidadSpecified = True
                .cantidad = oIT.Cantidad
                .codigoproducto = oIT.CodItem
                .nombreProducto = descripcion
                .descripcion = descripcionAdicional


                .preciosinimpuestos = oIT.TotalItem

                .valorunitario = oIT.Precio

                .tipocodigoproducto = "999"

                .tipoImpuesto = 1

                .referencia = oIT.Refere
                .unidadmedida = oIT.Unidad

                .descripciones = aDesc.ToArray

            End With


            ' Per-item tax type: 2 when EsExento = 1, else 1. An ICUI tax below changes it to 3.
            Dim tipoImpuesto As Integer = If(oIT.EsExento = 1, 2, 1)

            'tipoDeImpuesto:::: 1:IVA: 2:Impoconsumo 3:Retencion 
            Dim col2 = 0
            ' Taxes belong to an item only when both line number and item code match.
            Dim oImpuestos As List(Of cTax) =
                cT.lItemsTax.Where(Function(x) x.NroLinea = oIT.NroLinea And x.CodItem = oIT.CodItem).ToList
            Dim aTax(oImpuestos.Count - 1) As felImpuesto
            Dim baseImpo As Decimal = 0

            For Each oIMP As cTax In oImpuestos

                ' baseImpo keeps the last processed tax's value after the loop; the bIVA block
                ' below relies on it.
                baseImpo = oIMP.TGravable
                Dim codigoImpuesto As String = "01"
                Dim isAutoRetenido = True
                Dim importe = oIMP.Monto

                With oIMP
                    Select Case .CodTaxs
                        Case "01"
                            baseImpo = .MtoTax
                            codigoImpuesto = "01"
                            isAutoRetenido = False
                            importe = .Monto
                            ' Zeroing MtoTax after using it as the base sends porcentaje 0 and
                            ' changes the transaction's cTax, so a rebuild from the same
                            ' transaction reads 0 as the base.
                            .MtoTax = 0
                        Case "001"
                            bIVA = True
                            baseImpo = .MtoTax
                            codigoImpuesto = "001" 'iva19: 
                            isAutoRetenido = False
                            importe = .Monto
                            .MtoTax = 0
                        Case "INC"
                            codigoImpuesto = "008" 'impoconsumo
                        Case "ICUI"
                            tipoImpuesto = 3
                    End Select
                End With

                Dim oDI = New felImpuesto()
                With oDI
                    .baseimponibleSpecified = True
                    .baseimponible = baseImpo
                    .codigoImpuestoRetencion = codigoImpuesto 'obligatorio: 01: Iva: 05:ReteIva:  06: ReteFuente, 08: impoconsumo  01CARBONO 22dic21
                    .isAutoRetenidoSpecified = True
                    .isAutoRetenido = False
                    ' The percentage is flagged as present for every code except "01" and "001".
                    .porcentajeSpecified = isAutoRetenido
                    .porcentaje = oIMP.MtoTax
                    .valorImpuestoRetencionSpecified = True
                    .valorImpuestoRetencion = importe
                End With
                aTax(col2) = oDI
                col2 += 1
            Next

            With oDD
                ' Sorted by code as strings, so "001" comes before "008" and "01".
                .listaImpuestos = aTax.OrderBy(Function(x) x.codigoImpuestoRetencion).ToArray
                .tipoImpuesto = tipoImpuesto


                ' Total is the pre-tax amount plus all tax values, e.g. 100 + 19 = 119.
                .preciototal = .preciosinimpuestos + CDec(aTax.Select(Function(x) x.valorImpuestoRetencion).Sum)

                ' For items with a "001" tax, the prices are recomputed from the last base times
                ' quantity (base 50, quantity 2 gives 100). The line becomes a commercial sample,
                ' and valorunitario ends as 0.001 because the second assignment replaces the
                ' first.
                If bIVA Then
                    With oDD
                        .unidadmedida = "NIU"

                        .valorunitario = baseImpo
                        .preciosinimpuestos = CDec(baseImpo * oIT.Cantidad)
                        .preciototal = CDec(baseImpo * oIT.Cantidad)
                        .valorunitario = 0.001
                        .muestracomercial = 2
                        .muestracomercialcodigo = 2
                    End With
                End If

                ' Line discount is the drop from the original price times quantity, e.g. (10 − 8)
                ' × 3 = 6. A negative percentage is sent as its absolute value.
                If Math.Abs(oIT.DescuentoPorc) > 0 Then
                    Dim oDSC = New felDescuento
                    With oDSC
                        .codigoDescuento = "00"
                        .descuento = (oIT.PriceO - oIT.Precio) * oIT.Cantidad
                        .porcentajeDescuento = Math.Abs(oIT.DescuentoPorc)
                        .descripcion = "Descuento"
                        .descuentoSpecified = True
                    End With
                    .listaDescuentos = {oDSC}
                End If

                ' Runs after the sample block, so for a zero-total item these sample codes and tax
                ' type win, and the tax list is removed.
                If oIT.TotalItem = 0 Then
                    With oDD
                        .muestracomercial = 2
                        .muestracomercialcodigo = 3
                        .tipoImpuesto = 3
                        .valorunitario = 0.01 '**Servicio gratuito para cliente
                        .listaImpuestos = Nothing 'he quitado en la cabecera en la respuesta listaResultadosValidacion: 'Error: El servicio gratuito no debe llevar impuestos.
                    End With
                End If

            End With

            aRetorno(col) = oDD
            col += 1
        Next

        Return aRetorno
    End Function
    ''' <summary>
    ''' Returns a single header discount only when Descuentos is positive; zero or negative returns
    ''' Nothing.
    ''' </summary>
    Private Shared Function getDescuentosCabeza(ByVal cT As cTransERP) As felDescuento()
        If cT.Descuentos > 0 Then

            Dim aACd(0) As felDescuento
            Dim oFD = New felDescuento
            With oFD
                .codigoDescuento = "01"
                .descuento = cT.Descuentos
                .porcentajeDescuentoSpecified = True
                .porcentajeDescuento = cT.DescuentosPorc
                .descripcion = "Decuento"
                .descuentoSpecified = True

            End With

            aACd(0) = oFD

            Return aACd

        Else
            Return Nothing
        End If


    End Function
    ''' <summary>
    ''' Same code mapping as the line taxes but over lTAXES, without the ICUI case. Here the
    ''' isAutoRetenido flag also controls isAutoRetenidoSpecified.
    ''' </summary>
    Private Shared Function getImpuestosCabeza(ByVal cT As cTransERP) As felImpuesto()
        Dim aTax(cT.lTAXES.Count - 1) As felImpuesto
        Dim col = 0
        For Each oIMP As cTax In cT.lTAXES

            Dim codigoImpuesto As String = "01"
            Dim isAutoRetenido = True
            Dim baseImponible As Decimal = oIMP.TGravable
            With oIMP
                Select Case .CodTaxs
                    Case "01"
                        baseImponible = .MtoTax
                        codigoImpuesto = "01"
                        ' Zeroed on the transaction's cTax like the line-level mapping, so
                        ' porcentaje is sent as 0 for these codes.
                        .MtoTax = 0
                        isAutoRetenido = False
                    Case "001"
                        baseImponible = .MtoTax
                        codigoImpuesto = "001" 'iva19: 
                        .MtoTax = 0
                        isAutoRetenido = False
                    Case "INC"
                        codigoImpuesto = "008" 'impoconsumo
                End Select
            End With

            'tipoDeImpuesto:::: 1:IVA: 2:Impoconsumo 3:Retencion 
            Dim oDI = New felImpuesto()
            With oDI
                .baseimponible = baseImponible
                .baseimponibleSpecified = True
                .codigoImpuestoRetencion = codigoImpuesto 'obligatorio: 01: Iva: 05:ReteIva:  06: ReteFuente, 08: impoconsumo  01CARBONO 22dic21
                .isAutoRetenidoSpecified = isAutoRetenido
                .isAutoRetenido = False
                .porcentajeSpecified = isAutoRetenido
                .porcentaje = oIMP.MtoTax
                .valorImpuestoRetencion = oIMP.Monto

                .valorImpuestoRetencionSpecified = True
            End With
            aTax(col) = oDI
            col += 1
        Next

        Return aTax.OrderBy(Function(x) x.codigoImpuestoRetencion).ToArray

    End Function
    ''' <summary>
    ''' tipocompra is 1 when Credito is zero or less and 2 otherwise. totalbaseconimpuestos adds
    ''' exempt, taxable, tax and discounts, e.g. 100 + 200 + 38 + 10 = 348.
    ''' </summary>
    Private Shared Function getPago(ByVal cT As cTransERP) As felPagos
        Dim oPagos As New felPagos

        With oPagos

            .fechavencimientoSpecified = True
            .fechavencimiento = cT.FechaV
            .moneda = "COP"
            .periododepagoa = 0
            .tipocompra = If(cT.Credito <= 0, 1, 2)
            .totalCargos = 0
            .totalbaseconimpuestosSpecified = True
            .totalbaseconimpuestos = cT.TExento + cT.TGravable + cT.MontoImp + cT.Descuentos
            .totalbaseimponibleSpecified = True
            .totalbaseimponible = cT.TGravable
            .totalfacturaSpecified = True
            .totalfactura = cT.MtoTotal
            .totalimportebrutoSpecified = True
            .totalimportebruto = cT.MontoItems

        End With

        Return oPagos
    End Function
    ''' <summary>
    ''' Starts as an empty array and grows one slot per entry. With no positive amount it returns an
    ''' empty array, not Nothing.
    ''' </summary>
    Private Shared Function getMediosPago(ByVal cT As cTransERP) As felMedioPago()

        Dim col = 0
        Dim aReturn(-1) As felMedioPago

        ' A positive credit yields exactly one entry and skips the cash, cheque and card amounts.
        If cT.Credito > 0 Then
            ReDim Preserve aReturn(0)
            aReturn(0) = New felMedioPago With {
            .medioPago = "10" 'credito
        }
        Else
            ' Otherwise one entry per positive amount, in cash, cheque, card order; col tracks the
            ' next free slot.
            If cT.CancelE > 0 Then
                ReDim Preserve aReturn(col)
                aReturn(col) = New felMedioPago With {
                    .medioPago = "10" 'efectivo
                }
                col += 1
            End If

            If cT.CancelC > 0 Then
                ReDim Preserve aReturn(col)
                aReturn(col) = New felMedioPago With {
                    .medioPago = "44" 'cheque
                }
                col += 1
            End If

            If cT.CancelT > 0 Then
                ReDim Preserve aReturn(col)
                aReturn(col) = New felMedioPago With {
                    .medioPago = "03" 'tarjeta credito
                }
            End If
        End If
        Return aReturn
    End Function
    ''' <summary>
    ''' Always returns the two value fields, then the non-empty free texts, then two date fields for
    ''' NC only.
    ''' </summary>
    Private Shared Function getCamposAdicionales(ByVal cT As cTransERP) As felCampoAdicional()
        Dim lCampo As New List(Of felCampoAdicional)
        Dim oF0 = New felCampoAdicional() With {
            .nombreCampo = "VALOR EXENTO:",
            .valorCampo = $"${cT.TExento}"
        }
        lCampo.Add(oF0)
        ' Sums TGravable of the header taxes coded ICUI; with none, the result is 0.
        Dim iva = cT.lTAXES.Where(Function(x) x.CodTaxs = "ICUI").Sum(Function(x) x.TGravable)

        Dim oF1 = New felCampoAdicional() With {
            .nombreCampo = "VALOR IVA:",
            .valorCampo = $"${iva}"
        }
        lCampo.Add(oF1)


        ' Only non-empty notes are added, keeping their index in the field name, e.g. Notas3
        ' becomes TextoLibre3.
        For i = 1 To 10

            ' The ten free texts TextoLibre1 to TextoLibre10 are the transaction's Notas1 to Notas10 (cTransERP
            ' holds no TextoLibre members); each must hold a non-Nothing string, or the Length check throws.
            Dim sCampo = DirectCast(cT.GetType().GetProperty($"Notas{i}").GetValue(cT), String)
            If sCampo.Length > 0 Then
                Dim oCA As New felCampoAdicional With {
                    .nombreCampo = $"TextoLibre{i}",
                    .valorCampo = sCampo
                }
                lCampo.Add(oCA)
            End If
        Next

        ' Only NC gets these fields, so other non-FAC notes, such as debit notes, send none. Both
        ' fields carry the referenced document's date.
        If cT.TipoFac = "NC" Then
            Dim fecha As DateTime = cT.oReferencia.Fecha

            Dim oF9 = New felCampoAdicional() With {
                .nombreCampo = "FECHA DOCUMENTO RECTIFICADO/MODIFICADO:",
                .fechaSpecified = True,
                .fecha = fecha
            }
            lCampo.Add(oF9)

            Dim oF0001 = New felCampoAdicional() With {
                .nombreCampo = "TERMINOS Y CONDICIONES:",
                .fechaSpecified = True,
                .fecha = fecha
            }

            lCampo.Add(oF0001)
        End If
        Return lCampo.ToArray

    End Function
    ''' <summary>
    ''' Returns exactly one modified invoice, built from the reference document.
    ''' </summary>
    Private Shared Function getDocRelacionados(ByVal cT As cTransERP) As felFacturaModificada()
        'en nuestro sitema, cada nota tiene solo una factura referencia pero en fact.app esta en lista

        Dim aRel(0) As felFacturaModificada
        Dim [oR] = New felFacturaModificada
        With [oR]
            .tipoDocumentoFacturaModificada = "4"
            ' Keeps only letters and only digits of the uppercased reference, e.g. "fe-0123" gives
            ' prefix "FE" and consecutive "0123".
            .prefijoFacturaModificada = Text.RegularExpressions.Regex.Replace(cT.oReferencia.NumeroD.ToUpper, "[^A-Z]+", "")
            .consecutivoFacturaModificada = Text.RegularExpressions.Regex.Replace(cT.oReferencia.NumeroD.ToUpper, "[^0-9]+", "")
            .fechaFacturaModificadaSpecified = True
            .fechaFacturaModificada = cT.oReferencia.Fecha
        End With
        aRel(0) = [oR]

        Return aRel
    End Function
End Class
