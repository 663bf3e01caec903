' Keeps the application's global settings and file paths, most of them built by formatting
' embedded template strings with the working directory, and runs one fiscal transaction from start
' to finish. ProcessTransaction reads the printer's status and serial number, and only when the
' serial equals NoModel does it refresh the transaction, load topesIF, apply the exchange factor,
' the optional adjustment and the IGTF tax, and then hand the transaction to the sender chosen by
' CodPais. The response is attached to the transaction, optionally audited, totalled and saved. On
' success the transaction number is stored and the electronic-invoice outputs follow, driven by
' program ID, provider and printer settings. On error the failure is reported, and the function
' returns whether the transaction went through.
Imports MiveZa
Namespace Global.App
Module FiscalGlobals
    Public StationCodesSql As String
    ''' <summary>
    ''' Auditar la Transacción Fiscal para Desarrollo y Soporte
    ''' </summary>
    Public AuditEnabled As Boolean
    ''' <summary>
    ''' Starts as the splash form instance from My.Forms.
    ''' </summary>
    Public MainForm As System.Windows.Forms.Form = My.Forms.FrmSplashFactElec
    ''' <summary>
    ''' Compared with the printer's serial number in ProcessTransaction, and only a match lets a
    ''' transaction be processed.
    ''' </summary>
    Public NoModel As String = ""
    ''' <summary>
    ''' Copied into the configuration's sModel before the printer is queried, so the status and
    ''' serial calls use this model.
    ''' </summary>
    Public PrinterModel As String = ""
    ''' <summary>
    ''' This is the process's current working directory when the module initialises, not necessarily
    ''' the executable's folder, and every path below is built from it.
    ''' </summary>
    Public BaseDirectory As String =
    System.IO.Directory.GetCurrentDirectory()
    ''' <summary>
    ''' Module fields initialise in textual order, so BaseDirectory must stay declared above every
    ''' path that formats it.
    ''' </summary>
    Public ConfigFilePath As String =
    String.Format(EmbeddedStrings.ReadString(335319), BaseDirectory _
                  , ProgramSettings.ProgramInfo.Nombre_Programa)
    Public PaymentSetFilePath As String =
    String.Format(EmbeddedStrings.ReadString(335344), BaseDirectory _
                  , ProgramSettings.ProgramInfo.Nombre_Programa)
    Public ErrorLogPath As String = String.Format(EmbeddedStrings.ReadString(335379), BaseDirectory)
    Public SpoolInputFolder As String = String.Format(EmbeddedStrings.ReadString(335406), BaseDirectory)
    Public SpoolOutputFolder As String = String.Format(EmbeddedStrings.ReadString(335435), BaseDirectory)
    Public ScratchFolder As String = String.Format(EmbeddedStrings.ReadString(335464), BaseDirectory)
    ''' <summary>
    ''' Depends on ScratchFolder, which must be declared before this line or it would still be
    ''' Nothing when formatted.
    ''' </summary>
    Public ScratchFilePath As String = String.Format(EmbeddedStrings.ReadString(335483), ScratchFolder)
    ''' <summary>
    ''' Evaluated once at module initialisation, so folders created later are not reflected. The
    ''' non-short-circuit And checks both folders.
    ''' </summary>
    Public SpoolFoldersExist As Boolean = IO.Directory.Exists(SpoolInputFolder) And IO.Directory.Exists(SpoolOutputFolder)
    Public MaxAmount As Decimal = 1000000D
    Public LastResponse As String = ""
    Public FiscalLogFile As String = EmbeddedStrings.ReadString(333439)
    Public ServiceUrl As String = EmbeddedStrings.ReadString(110600)
    Public SpoolerRunning As Boolean = False
    ''' <summary>Set while a source reads its last numbers (ADOfiBarman clears it when there are none).</summary>
    Public enProcesoUltimoNumero As Boolean = False
    Public ErrorMessage As String = EmbeddedStrings.ReadString(335530)
    Public StartTime As Date
    ''' <summary>
    ''' Returns True when the transaction is sent and post-processed, and False when the printer
    ''' status rejects it or the response is an error. When the serial does not match NoModel,
    ''' nothing is processed and the initial True is returned.
    ''' </summary>
    Function ProcessTransaction(ByVal fiscalTrans As CydeTra.cCydeTra, Optional ByVal reprocess As Boolean = False) As Boolean
        ' The thread culture is set before any amounts are formatted or parsed, so number and date
        ' text follow one fixed culture rather than the machine's.
        System.Threading.Thread.CurrentThread.CurrentCulture =
        New System.Globalization.CultureInfo(EmbeddedStrings.ReadString(333710))
        With fiscalTrans
            ' trans and config are taken from the object passed in. The helpers below may return a
            ' new transaction object, which is why trans is reassigned later.
            Dim trans = .oTransERP
            Dim config = .oConfig
            Dim errorText As String = ""
            Dim success = True
            Dim startedAt = Now
            config.sModel = PrinterModel
            ' Status and serial are read before the serial check, because that check needs the
            ' serial and the status decides below whether sending is attempted.
            Dim printerStatus = PrinterDispatcher.GetPrinterStatus(config)
            Dim serialNumber As String = PrinterDispatcher.GetSerialNumber(config)
            'Validación AntiClon
            If NoModel = serialNumber Then
                ' This response is the default result. It is kept when no country case matches and
                ' is what the error branches fill in.
                Dim response = CydeTra.cRespProv.ctr
#Disable Warning BC42016  ' Conversión de tipo 'cRespProv' a tipo 'Task(Of cRespProv)'.
                config.topesIF = FiscalTransactionHelpers.LoadTopes(config)
                ' Each helper returns the transaction to use next, so the order refresh, exchange
                ' factor, adjustment, IGTF tax must be kept for later steps to see earlier
                ' results.
                fiscalTrans = FiscalTransactionHelpers.RefreshFiscalData(fiscalTrans, reprocess)
                fiscalTrans = FiscalTransactionHelpers.ApplyExchangeFactor(fiscalTrans)
#Enable Warning BC42016  ' Conversión de tipo 'cRespProv' a tipo 'Task(Of cRespProv)'.
                ' Errors are accumulated as text, and any non-empty result skips sending and
                ' becomes the exception message.
                errorText &=
                If(fiscalTrans.oRespProv.WSRespuesta.Length > 0,
                fiscalTrans.oRespProv.WSRespuesta, "")

                errorText &= FiscalTransactionHelpers.BuildDiscountMessage(fiscalTrans)
                ' If lItemsTrans is Nothing, ?.Count yields Nothing, which OrElse treats as False,
                ' so only an empty list or an empty NumeroD adds the message.
                If fiscalTrans.oTransERP.lItemsTrans?.Count = 0 OrElse fiscalTrans.oTransERP.NumeroD.Length = 0 Then
                    errorText &= EmbeddedStrings.ReadString(333721)
                End If
                If errorText.Length = 0 Then
                    Try
                        If (config.AjustarTransaccion Or config.UsarOtraFuenteDatos) Then
                            fiscalTrans = TransactionAdjuster.AjustarTransaccion(fiscalTrans)
                        End If
                        ' IGTF is applied after the optional adjustment, so it works on the
                        ' adjusted amounts.
                        fiscalTrans = FiscalTransactionHelpers.ApplyIgtfTax(fiscalTrans)
                        ' trans is refreshed here because fiscalTrans may now be a different
                        ' object from the one read at the start.
                        trans = fiscalTrans.oTransERP
                        ' Only these four printer status values allow the document to be sent. Any
                        ' other status is logged and recorded as a failed opening.
                        Select Case printerStatus.EstadoNumero
                            Case EmbeddedStrings.ReadString(110621), EmbeddedStrings.ReadString(315929), EmbeddedStrings.ReadString(110502), EmbeddedStrings.ReadString(110505)
                                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(333830), trans.NumeroD))
                                ' Dispatches by country code. With no matching case the default
                                ' response from the start is used unchanged.
                                Select Case config.CodPais
                                    Case EmbeddedStrings.ReadString(109803)
                                        response = EnviarDocFiscal.SendVenezuelaTransaction(fiscalTrans)
                                    Case EmbeddedStrings.ReadString(48932)
                                        response = EnviarDocFiscal.COL(fiscalTrans)
                                    Case EmbeddedStrings.ReadString(74762)
                                        response = EnviarDocFiscal.SendPanamaTransaction(fiscalTrans)
                                    Case EmbeddedStrings.ReadString(61951)
                                        response = EnviarDocFiscal.DOM(fiscalTrans)
                                    Case EmbeddedStrings.ReadString(74757)
                                        response = EnviarDocFiscal.PrepareCostaRicaTransaction(fiscalTrans)
                                End Select
                                ' ?. keeps the log line from failing if a sender returned Nothing.
                                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(333929), trans.NumeroD, response?.EsError))
                            Case Else
                                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(334069),
                                                                            printerStatus.EstadoNumero,
                                                                            printerStatus.EstadoDescripcion))
                                response.Apertura = False
                                success = False
                                response.ExceptionMensaje =
                                String.Format(EmbeddedStrings.ReadString(208598), printerStatus.EstadoNumero, printerStatus.EstadoDescripcion)
                        End Select
                    Catch ex As Exception
                        response.EsError = True
                        response.Apertura = False
                        response.ExceptionMensaje = String.Format(EmbeddedStrings.ReadString(10022), ex.Message, ex.StackTrace)
                    End Try
                Else
                    response.EsError = True
                    response.Apertura = False
                    response.ExceptionMensaje = errorText
                End If

                ' The response is attached before auditing and saving, so both record the outcome.
                fiscalTrans.oRespProv = response

                If AuditEnabled Then
                    JSON.subCrearAuditoriaJson(fiscalTrans)
                End If
                ' Totals and the saved transaction are written whether or not the response is an
                ' error.
                ADHibrid.putTotalApp_IFTrans(fiscalTrans)
                FiscalTransactionHelpers.SaveTransaction(fiscalTrans)
                ' Success path: store the transaction number, then produce the electronic outputs.
                If Not response.EsError Then
                    SpoolerQueries.putNroTransaccion(fiscalTrans)
                    ' A response on hold still takes the success path but is also reported through
                    ' ReportFiscalError.
                    If response.EnEspera Then
                        FiscalTransactionHelpers.ReportFiscalError(fiscalTrans)
                    End If
                    SharedServices.TextLogger.TXTLogJson("")

                    If config.oFactElec?.Proveedor = EmbeddedStrings.ReadString(214547) Then
                        ' For this provider, the returned XML bytes are written next to the
                        ' application, named after the invoice type and NumeroD.
                        If response.XMLBase64Bytes.Length > 10 Then
                            Dim fileName = String.Format(EmbeddedStrings.ReadString(307024), If(trans.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(111326), EmbeddedStrings.ReadString(307039)), trans.NumeroD)
                            Dim filePath = String.Format(EmbeddedStrings.ReadString(334084), BaseDirectory, fileName)
                            Archivos.toFiles(filePath, response.XMLBase64Bytes)
                        End If
                    End If
                    SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(334125),
                                ProgramSettings.ProgramInfo.ID_Programa,
                                config.oFactElec?.TipoRepresentacionGrafica,
                                fiscalTrans.oConfig.oFactElec?.ImpresoraWindows,
                                config.CodPais,
                                response?.ProveedorRespuesta?.Length,
                                response.TransBase64Bytes?.Length))
                    ' QR creation and report printing run only for these program IDs.
                    Select Case ProgramSettings.ProgramInfo.ID_Programa
                        Case EmbeddedStrings.ReadString(334593), EmbeddedStrings.ReadString(334600), EmbeddedStrings.ReadString(334607), EmbeddedStrings.ReadString(334614), EmbeddedStrings.ReadString(334621)
                            If config.oFactElec IsNot Nothing AndAlso (config.oFactElec.TipoRepresentacionGrafica = EmbeddedStrings.ReadString(209771) _
                                OrElse config.oFactElec.TipoRepresentacionGrafica = EmbeddedStrings.ReadString(209829)) Then
                                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(334628), response.ProveedorRespuesta.Length, Now))
                                Select Case config.CodPais
                                    ' A QR image is saved only for these two country codes, and
                                    ' only when the provider returned data.
                                    Case EmbeddedStrings.ReadString(74762), EmbeddedStrings.ReadString(48932)
                                        If response.ProveedorRespuesta.Length > 0 Then
                                            Dim QrSalvar = QrCreacion.QrSalvar(trans, response.ProveedorRespuesta)
                                            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(334743), QrSalvar, Now))
                                        End If
                                End Select

                                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(334798), Now))
                                ' Report printing is skipped when the Windows printer setting
                                ' equals this value or is empty.
                                If Not fiscalTrans.oConfig.oFactElec.ImpresoraWindows = EmbeddedStrings.ReadString(334964) Then
                                    If fiscalTrans.oConfig.oFactElec.ImpresoraWindows.Length > 0 Then
                                        SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(334987), Now))
                                        Dim printed As Boolean = ReportPrinter.PrintReport(fiscalTrans)
                                        SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(335070), Now))
                                    End If
                                End If
                            End If
                            ' Sending the graphic representation runs for this one type even when
                            ' the outer type check above failed.
                            If config.oFactElec?.TipoRepresentacionGrafica = EmbeddedStrings.ReadString(209771) Then
                                EnviarDocFiscal.EnvioRepresentacionGrafica(fiscalTrans)
                            End If
                    End Select

                    ' For this representation type the returned document bytes are saved to a file
                    ' and then shown or printed.
                    If config.oFactElec?.TipoRepresentacionGrafica = EmbeddedStrings.ReadString(209793) Then
                        Dim documentPrefix = EmbeddedStrings.ReadString(111326)
                        ' The file prefix defaults to one value and changes for two specific
                        ' TipoFac values.
                        Select Case trans.TipoFac
                            Case EmbeddedStrings.ReadString(30953)
                                documentPrefix = EmbeddedStrings.ReadString(307039)
                            Case EmbeddedStrings.ReadString(30956)
                                documentPrefix = EmbeddedStrings.ReadString(335147)
                        End Select

                        Dim documentName = String.Format(EmbeddedStrings.ReadString(307024), documentPrefix, trans.NumeroD)
                        Dim documentPath = String.Format(EmbeddedStrings.ReadString(335156), BaseDirectory, documentName)
                        If response.TransBase64Bytes?.Length > 0 Then
                            Dim saved = Archivos.toFiles(documentPath, response.TransBase64Bytes)
                            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(335197), ProcessTransaction, saved, Now))
                        End If
                        ' For this provider, the saved path is replaced by the provider's response
                        ' when the printer setting selects screen display. Otherwise it is
                        ' cleared, which skips display and printing below.
                        If config.oFactElec.Proveedor = EmbeddedStrings.ReadString(214547) Then
                            If config.oFactElec.ImpresoraWindows = EmbeddedStrings.ReadString(335302) Then
                                documentPath = response.ProveedorRespuesta
                            Else
                                documentPath = ""
                            End If
                        End If
                        Try
                            ' An empty path, whether never saved or cleared above, skips both
                            ' screen display and printing.
                            If documentPath.Length > 0 Then
                                Select Case config.oFactElec.ImpresoraWindows
                                    Case EmbeddedStrings.ReadString(335302)
                                        Dim shownOnScreen = Archivos.toScreen(documentPath)
                                    Case Else
                                        If Not config.oFactElec.ImpresoraWindows = EmbeddedStrings.ReadString(334964) Then
                                            Archivos.toPrint(config.oFactElec.ImpresoraWindows, documentPath)
                                        End If
                                End Select
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, EmbeddedStrings.ReadString(138788))
                        End Try

                        ' For this manufacturer code, the report is also printed when a Windows
                        ' printer is configured and does not equal the excluded value.
                        If fiscalTrans.oConfig.CodFabricante = EmbeddedStrings.ReadString(13294) Then
                            If fiscalTrans.oConfig.oFactElec.ImpresoraWindows <> EmbeddedStrings.ReadString(334964) Then
                                If fiscalTrans.oConfig.oFactElec.ImpresoraWindows.Length > 0 Then
                                    Dim printed As Boolean = ReportPrinter.PrintReport(fiscalTrans)
                                End If
                            End If
                        End If
                    End If
                    success = True
                Else
                    ' Error path: the failure is reported and False is returned.
                    FiscalTransactionHelpers.ReportFiscalError(fiscalTrans)
                    success = False
                End If
            End If
            Return success

        End With
    End Function
End Module
End Namespace
