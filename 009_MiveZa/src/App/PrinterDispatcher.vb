' Routes fiscal-printer operations to a per-manufacturer adapter, choosing the adapter from the
' configuration's CodFabricante code. Each public method is a Select Case over that code.
' Manufacturers without a branch usually get a neutral default, such as a blank string, zero, an
' empty list or a new object, while a few methods fall back to electronic-invoice data or database
' queries. GetPrinterStatus, GetDllVersion and GetFirmwareVersion first call CheckAppRunning to
' count running instances of this process, and refuse to query hardware when there is more than
' one. Most methods catch adapter exceptions, write them to the JSON text log and return the
' fallback value, but some let exceptions reach the caller.
Imports MiveZa
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Newtonsoft.Json

Namespace Global.App
    ''' <summary>
    ''' Stateless apart from lastStatusMessage, so every member is Shared and callers pass the
    ''' configuration in on each call. The one exception is SaveConfigurationFlag, which loads its
    ''' own configuration.
    ''' </summary>
    Friend Class PrinterDispatcher
        ''' <summary>
        ''' Holds the last non-zero status text that GetPrinterStatus logged. It is shared by all
        ''' calls in the process so that a repeated identical error state is logged only once.
        ''' </summary>
        Private Shared lastStatusMessage As String = ""


#Region "Manejo de las Impresoras Fiscales"
        ''' <summary>
        ''' Opens the connection for the configured manufacturer. The TF, PE, IT, VM and DF branches
        ''' return the adapter's answer directly. The TP, TU and BE branches store it in result,
        ''' which is returned after the Try. An unmatched code returns the initial blank result, and
        ''' an adapter exception returns the serial-read error text.
        ''' </summary>
        Public Shared Function OpenPrinter(config As CydeTra.cConfig) As String
            Dim result As String = ""
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        Return FiscalPrinterService2.OpenP(config)
                    Case "TP"
                        result = PrinterBridge.OpenPrinter(config)
                    Case "TU"
                        result = FiscalPrinterService.OpenP(config)
                    Case "BE", EmbeddedStrings.ReadString(210813)
                        result = BematechVE.OpenP()
                    Case "PE"
                        Return FiscalPrinter.OpenP(config)
                    Case "IT"
                        Return RigaVe.OpenP(config)
                    Case "VM"
                        Return VmaxVe.OpenP(config)
                    Case "DF"
                        Return DfiscalPrinter.OpenP(config)
                    Case Else
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                result = "Error en Lectura del Serial"
            End Try
            Return result
        End Function
        ''' <summary>
        ''' Closes the connection for the configured manufacturer and discards any value the adapter
        ''' returns. Nothing after the initial assignment changes result except the catch, which
        ''' sets the same value, so the caller receives "NO" on every path, including after an
        ''' exception.
        ''' </summary>
        Public Shared Function ClosePrinter(config As CydeTra.cConfig) As String
            Dim result As String = "NO"
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        FiscalPrinterService2.CloseP()
                    Case "TP"
                        PrinterBridge.ClosePrinter()
                    Case "TU"
                        Dim closeResult As String = FiscalPrinterService.CloseP()
                    Case "BE", EmbeddedStrings.ReadString(210813)
                        BematechVE.CloseP()
                    Case "PE"
                        FiscalPrinter.CloseP()
                    Case "IT"
                        RigaVe.CloseP()
                    Case "VM"
                        VmaxVe.CloseP()
                    Case "DF"
                        Dim dfiscalResult As String = DfiscalPrinter.CloseP()
                    Case Else
                End Select

            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                result = "NO"
            End Try
            Return result
        End Function
        ''' <summary>
        ''' Sets NoModel to the error text before dispatching, so any branch that neither returns
        ''' nor throws ends by returning that text. The case for the second embedded string value is
        ''' empty and takes that route.
        ''' </summary>
        Public Shared Function GetSerialNumber(config As CydeTra.cConfig) As String
            FiscalGlobals.NoModel = "Error en Lectura del Serial"
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        Return FiscalPrinterService2.GetSerial()
                    Case "TP"
                        Return PrinterBridge.GetRegisteredMachineNumber()
                    Case "TU"
                        Return FiscalPrinterService.GetSerial()
                    Case "BE", EmbeddedStrings.ReadString(210813)
                        Return BematechVE.GetSerial()
                    Case "PE"
                        Return FiscalPrinter.GetSerial()
                    Case "IT"
                        Return RigaVe.GetSerial()
                    Case "VM"
                        Return VmaxVe.GetSerial()
                    Case "DF"
                        Return DfiscalPrinter.GetSerial()
                    Case EmbeddedStrings.ReadString(392148)
                    ' Codes with no driver branch are electronic-invoice setups. When oFactElec
                    ' exists, the configured Windows printer name, or blank if that name is
                    ' Nothing, is stored in NoModel and returned as the serial.
                    Case Else
                        If Not IsNothing(config.oFactElec) Then
                            FiscalGlobals.NoModel = If(config.oFactElec.ImpresoraWindows, "")
                            Return FiscalGlobals.NoModel
                        End If
                        Return "Error en Lectura del Serial"
                End Select

            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                Return "Error en Lectura del Serial"
            End Try
            Return FiscalGlobals.NoModel
        End Function
        ''' <summary>
        ''' Shortens long serials from physical printers to a manufacturer prefix plus a number.
        ''' Electronic-invoice serials, or serials of ten characters or fewer, are returned
        ''' unchanged.
        ''' </summary>
        Public Shared Function GetFormattedSerialNumber(config As CydeTra.cConfig) As String
            Dim serial As String = GetSerialNumber(config)
            Dim formatted As String
            ' `And` evaluates both operands. The Length test is what routes short serials and the
            ' error text to the Else branch.
            If serial.Length > 10 And IsNothing(config.oFactElec) Then
                Try
                    ' Worked example: serial "Z1A2-345678901" has length 14. Stripping
                    ' non-alphanumerics gives "Z1A2345678901", the last 9 characters are
                    ' "345678901", and Int64 conversion yields 345678901, which is appended to the
                    ' prefix. Leading zeros are lost, so "000012345" becomes 12345. A letter among
                    ' the last 9 characters makes the conversion throw, and the result is then
                    ' blank.
                    formatted = String.Format("{0}{1}", FiscalCatalog.getPrefijoSerial(config.CodFabricante), Convert.ToInt64(Right(Regex.Replace(serial, "[^a-zA-Z0-9]", ""), 9)))
                Catch ex As Exception
                    formatted = ""
                End Try
            Else
                formatted = serial
            End If
            Return formatted
        End Function
        ''' <summary>
        ''' Reads the fiscal taxpayer id from the printer. PE stores its value and leaves the
        ''' Select, while the other printer codes return at once. Unmatched codes read idFiscal from
        ''' the "Configuracion" settings record instead of the printer. An exception returns a blank
        ''' id.
        ''' </summary>
        Public Shared Function GetFiscalId(config As CydeTra.cConfig) As String
            Dim fiscalId As String
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        Return FiscalPrinterService2.getId()
                    Case "TP"
                        Return PrinterBridge.GetRnc()
                    Case "TU"
                        Return FiscalPrinterService.getId()
                    Case "BE", EmbeddedStrings.ReadString(210813)
                        Return BematechVE.getId()
                    Case "PE"
                        fiscalId = FiscalPrinter.getId()
                    Case "IT"
                        Return RigaVe.getId()
                    Case "VM"
                        Return VmaxVe.getId()
                    Case "DF"
                        Return DfiscalPrinter.getId()
                    Case Else
                        Return SpoolerQueries.getSACONF("Configuracion").idFiscal
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                fiscalId = ""
            End Try
            Return fiscalId
        End Function
        ''' <summary>
        ''' Builds a printer-status object, but only talks to the device when exactly one instance
        ''' is running or the instance check is disabled. Other counts produce synthetic error
        ''' states.
        ''' </summary>
        Public Shared Function GetPrinterStatus(config As CydeTra.cConfig) As MiveZa.cEstadoImpresora
            Dim state As New MiveZa.cEstadoImpresora
            Dim instances As Short = CheckAppRunning(config)
            Select Case instances
                ' -1 means the check was skipped in configuration, and 1 means a single instance.
                ' Both are treated as safe to query the printer.
                Case -1, 1
                    Select Case config.CodFabricante
                        Case "TF"
                            state = FiscalPrinterService2.getEstadoImpresora()
                        Case "TP"
                            state = PrinterBridge.GetPrinterState()
                        Case "TU"
                            state = FiscalPrinterService.getEstadoImpresora()
                        Case "BE", EmbeddedStrings.ReadString(210813)
                            state = BematechVE.getEstadoImpresora()
                        Case "PE"
                            state = FiscalPrinter.getEstadoImpresora()
                        Case "IT"
                            state = RigaVe.getEstadoImpresora()
                        Case "VM"
                            state = VmaxVe.getEstadoImpresora()
                        Case "DF"
                            state = DfiscalPrinter.getEstadoImpresora()
                        ' The second embedded code leaves state as the freshly constructed default
                        ' object. Any other unmatched code with no oFactElec does the same.
                        Case EmbeddedStrings.ReadString(392148)
                        Case Else
                            If Not IsNothing(config.oFactElec) Then state = EstadoImpresoraFEL.getEstadoImpresora(config)

                    End Select
                ' CheckAppRunning returns 0 when its process query throws, so a failed check is
                ' reported as the "not installed" state "-2".
                Case 0
                    state = MiveZa.cEstadoImpresora.Create("-2", "No está Instalada la Aplicación que controla la Impresora")
                Case Else

                    ' The number of instances is appended to "-5". With 3 instances, for example,
                    ' the state number is "-53". Negative counts below -1 fall into this Case
                    ' Else, fail the test and keep the default state.
                    If instances > 1 Then
                        state = MiveZa.cEstadoImpresora.Create(String.Format("-5{0}", instances), String.Format("Hay Varias Instancias de la Aplicacion de Control Fiscal({0}) en la Memoria", FiscalGlobals.BaseDirectory))
                    End If
            End Select
            Dim statusMessage As String = $"Estado: {state.EstadoNumero}-{state.EstadoDescripcion}"
            ' State "0" is never logged. Any other state is logged only when its full text differs
            ' from the previous logged one, so polling a printer stuck in one error state writes a
            ' single log line.
            If state.EstadoNumero <> "0" And statusMessage <> lastStatusMessage Then
                SharedServices.TextLogger.TXTLogJson(statusMessage)
                lastStatusMessage = statusMessage
            End If
            Return state
        End Function
        ''' <summary>
        ''' Only BE reports a DLL version. The instance test admits -1, 0 and 1, so unlike
        ''' GetPrinterStatus it still queries when the check returned 0. All other cases return a
        ''' blank string.
        ''' </summary>
        Public Shared Function GetDllVersion(config As CydeTra.cConfig) As String
            Dim state As New MiveZa.cEstadoImpresora
            Dim instances As Short = CheckAppRunning(config)
            If instances < 2 Then
                Select Case config.CodFabricante
                    Case "BE"
                        Return BematechVE.getVersionDLL()
                    Case Else

                End Select
            End If
            Return ""
        End Function
        ''' <summary>
        ''' Mirrors GetDllVersion for the firmware version, again answered only by BE, with a blank
        ''' string for every other case.
        ''' </summary>
        Public Shared Function GetFirmwareVersion(config As CydeTra.cConfig) As String
            Dim state As New MiveZa.cEstadoImpresora
            Dim instances As Short = CheckAppRunning(config)
            If instances < 2 Then
                Select Case config.CodFabricante
                    Case "BE"
                        Return BematechVE.getVersionFirmware()
                    Case Else

                End Select
            End If
            Return ""
        End Function
        ''' <summary>
        ''' Returns the last fiscal document number in a new cTransERP stamped with the current
        ''' time. The initial 0 is converted to the string "0", and that value remains for TP, for
        ''' unmatched codes without oFactElec, and after any exception.
        ''' </summary>
        Public Shared Function GetLastTransaction(config As CydeTra.cConfig, request As CydeTra.cTransERP) As CydeTra.cTransERP
            Dim lastNumber As String = 0
            Dim result As New CydeTra.cTransERP
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        lastNumber = FiscalPrinterService2.GetUltFact()
                    Case "TU"
                        lastNumber = FiscalPrinterService.GetUltFact()
                    Case "BE", EmbeddedStrings.ReadString(210813)
                        lastNumber = BematechVE.GetUltFact()
                    Case "PE"
                        lastNumber = FiscalPrinter.GetUltFact()
                    Case "IT"
                        lastNumber = RigaVe.GetUltFact()
                    Case "VM"
                        lastNumber = VmaxVe.GetUltFact()
                    Case "DF"
                        lastNumber = DfiscalPrinter.GetUltTransaccion()
                    Case Else
                        ' For electronic invoicing, an invoice request ("F") returns the
                        ' database's last transaction of type F as is, including its own date. Any
                        ' other request type simply echoes the request's NumeroD.
                        If Not IsNothing(config.oFactElec) Then
                            If request.TipoFac = "F" Then
                                Return SpoolerQueries.getUltTranDB(config, "F")
                            Else
                                lastNumber = request.NumeroD
                            End If
                        End If
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                lastNumber = 0
            End Try
            Return New CydeTra.cTransERP With {.NumeroD = lastNumber, .FechaE = Now}
        End Function
        ''' <summary>
        ''' Returns the last credit-note number with FechaE set to Date.MinValue. "ZZ" is what TP
        ''' and unmatched codes without oFactElec receive. There is no Try here, so adapter
        ''' exceptions reach the caller.
        ''' </summary>
        Public Shared Function GetLastCreditNote(config As CydeTra.cConfig, request As CydeTra.cTransERP) As CydeTra.cTransERP
            Dim lastNumber As String = "ZZ"
            Select Case config.CodFabricante
                Case "TF"
                    lastNumber = FiscalPrinterService2.GetUltNC()
                Case "TU"
                    lastNumber = FiscalPrinterService.GetUltNC()
                Case "BE", EmbeddedStrings.ReadString(210813)
                    lastNumber = BematechVE.GetUltNC()
                Case "PE"
                    lastNumber = FiscalPrinter.GetUltNC()
                Case "IT"
                    lastNumber = RigaVe.GetUltNC()
                Case "VM"
                    lastNumber = VmaxVe.GetUltNC()
                Case "DF"
                    ' DF uses the same last-transaction query as GetLastTransaction, so both
                    ' methods report the same number for DF.
                    lastNumber = DfiscalPrinter.GetUltTransaccion()
                Case Else
                    If Not IsNothing(config.oFactElec) Then
                        If request.TipoFac = "F" Then
                            ' For electronic invoicing with an "F" request, the database is asked
                            ' for the latest transaction among the comma-separated types F, C and
                            ' R, and its result is returned unchanged.
                            Return SpoolerQueries.getUltTranDB(config, "F,C,R")
                        Else
                            lastNumber = request.NumeroD
                        End If
                    End If
            End Select
            Return New CydeTra.cTransERP With {.NumeroD = lastNumber, .FechaE = Date.MinValue}
        End Function
        ''' <summary>
        ''' Reprints copies of a transaction, and only TF and TU continue past the first Select.
        ''' Every other code returns before anything is logged or any pause is made.
        ''' </summary>
        Public Shared Sub PrintCopies(config As CydeTra.cConfig, transaction As MiveZa.cTransaccion)
            Select Case config.CodFabricante
                Case "TF"
                Case "TU"
                Case Else
                    Return
            End Select
            SharedServices.TextLogger.TXTLogJson("Vuelve a Imprimir Copia. Espera hasta que Termine de Imprimir")
            ' Waits 3 seconds before the first copy and again after each copy, so n copies block
            ' the calling thread for about 3 × (n + 1) seconds. With NroCopias at 0 the loop is
            ' skipped, but the initial wait and both log lines still happen.
            Thread.Sleep(3000)
            For i As Integer = 1 To config.NroCopias
                Try
                    Select Case config.CodFabricante
                        Case "TF"
                            FiscalPrinterService2.putCopy(transaction)
                        Case "TU"
                            FiscalPrinterService.putCopy(transaction)
                        Case "BE", EmbeddedStrings.ReadString(210813)
                        Case Else

                    End Select
                Catch ex As Exception
                    SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                End Try
                ' The "printed" line is logged even when putCopy threw, because the catch only
                ' logs the error and lets the loop move on to the next copy.
                SharedServices.TextLogger.TXTLogJson(String.Format("Copia {0} / {1} Impresa", i, config.NroCopias))
                Thread.Sleep(3000)
            Next
            SharedServices.TextLogger.TXTLogJson("Copias Impresas")
        End Sub
        ''' <summary>
        ''' Voids the sale in progress, and only BE has an action. TF and every other code do
        ''' nothing. Exceptions are logged and swallowed.
        ''' </summary>
        Public Shared Sub CancelSale(config As CydeTra.cConfig)
            Try
                Select Case config.CodFabricante
                    Case "TF"
                    Case "BE"
                        BematechVE.putAnular()
                    Case Else
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
            End Try
        End Sub
        ''' <summary>
        ''' Has no declared return type, so it returns Object. TF and TU wrap the Z-closure number
        ''' in dashes: 42 becomes "----42----". VM returns the adapter's value unwrapped. Other
        ''' codes, and any exception, give "----0----".
        ''' </summary>
        Public Shared Function GetZNumber(config As CydeTra.cConfig)
            Dim zNumber As Integer = 0
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        zNumber = FiscalPrinterService2.getNroZ()
                    Case "TU"
                        zNumber = FiscalPrinterService.GetZClosureNumber()
                    Case "VM"
                        Return VmaxVe.GetZReportNumber()
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                zNumber = 0
            End Try
            Return String.Format("----{0}----", zNumber)
        End Function
        ''' <summary>
        ''' Returns a fiscal accumulator read from the printer. accumulatorType is forwarded to the
        ''' TF adapter and is "A" by default. Every other code, and any exception, yields 0.
        ''' </summary>
        Public Shared Function GetAccumulatedIf(config As CydeTra.cConfig, Optional accumulatorType As String = "A") As Decimal
            Dim total As Decimal = 0
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        Return FiscalPrinterService2.getAcumIF(accumulatorType)
                    Case "BE"
                        total = 0
                    Case Else
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                total = 0
            End Try
            Return total
        End Function
        ''' <summary>
        ''' Returns the amount payable on the open document for TF, TP and TU, and 0 for other codes
        ''' or on an exception.
        ''' </summary>
        Public Shared Function GetPaymentDocument(config As CydeTra.cConfig) As Decimal
            Dim total As Decimal = 0
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        Return FiscalPrinterService2.getPagDoc()
                    Case "TP"
                        Return PrinterBridge.GetAmountPayable()
                    Case "TU"
                        Return FiscalPrinterService.getPagDoc()
                    Case Else
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                total = 0
            End Try
            Return total
        End Function
        ''' <summary>
        ''' Only TF returns printer flags. TP, TU, other codes and exceptions yield a new empty
        ''' list.
        ''' </summary>
        Public Shared Function GetFlags(config As CydeTra.cConfig) As List(Of String)
            Dim flags As New List(Of String)
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        Return FiscalPrinterService2.getFlag()
                    Case "TP"
                    Case "TU"
                    Case Else
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                flags = New List(Of String)
            End Try
            Return flags
        End Function
        ''' <summary>
        ''' Prints an X report, logging any adapter exception. The 500 ms pause runs after the Try,
        ''' so it happens whether or not the print succeeded.
        ''' </summary>
        Public Shared Sub PrintXReport(config As CydeTra.cConfig)
            Try
                Select Case config.CodFabricante
                    Case "TF"
                        FiscalPrinterService2.RptXIF()
                    Case "TP"
                        PrinterBridge.PrintXReport()
                    Case "TU"
                        FiscalPrinterService.PrintXReport()
                    Case "BE", EmbeddedStrings.ReadString(210813)
                        BematechVE.PrintXReport()
                    Case "PE"
                        FiscalPrinter.ReportX()
                    Case "IT"
                        RigaVe.RptXIF()
                    Case "VM"
                        VmaxVe.PrintXReport()
                    Case "DF"
                        DfiscalPrinter.PrintXReport()
                    Case Else
                End Select
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
            End Try
            Thread.Sleep(500)
        End Sub
        ''' <summary>
        ''' Returns X-report data parsed by the adapter, for TF and BE only. Every other code gets a
        ''' newly constructed cReporteX.
        ''' </summary>
        Public Shared Function GetXReport(config As CydeTra.cConfig) As MiveZa.cReporteX
            Select Case config.CodFabricante
                Case "TF"
                    Return FiscalPrinterService2.getReporteX()
                Case "TP"
                Case "TU"
                Case "BE", EmbeddedStrings.ReadString(210813)
                    Return BematechVE.getReporteX()
                Case "PE"
                Case "VM"
                Case "DF"
                Case Else
            End Select
            Return New MiveZa.cReporteX
        End Function
        ''' <summary>
        ''' Unlike PrintXReport this has no Try. An adapter exception reaches the caller and skips
        ''' the 500 ms pause.
        ''' </summary>
        Public Shared Sub PrintZReport(config As CydeTra.cConfig)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.RptZIF()
                Case "TP"
                    PrinterBridge.PrintZReport()
                Case "TU"
                    FiscalPrinterService.PrintZReport()
                Case "BE", EmbeddedStrings.ReadString(210813)
                    BematechVE.PrintZReport()
                Case "PE"
                    FiscalPrinter.ReportZ()
                Case "IT"
                    RigaVe.RptZIF()
                Case "VM"
                    VmaxVe.PrintZReport()
                Case "DF"
                    DfiscalPrinter.PrintZReport()
                Case Else
            End Select
            Thread.Sleep(500)
        End Sub
        ''' <summary>
        ''' Has no declared return type and returns 0 for every code. Only TF acts, printing the
        ''' transactions of transactionKind numbered from fromNumber to toNumber.
        ''' </summary>
        Public Shared Function PrintTransaction(config As CydeTra.cConfig, transactionKind As Integer, fromNumber As Integer, toNumber As Integer)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.ImprimirTran(transactionKind, fromNumber, toNumber)
                Case "TP"
                Case "TU"
                Case "BE", EmbeddedStrings.ReadString(210813)
                Case "PE"
                Case "VM"
                Case "DF"
                Case Else
            End Select
            Return 0
        End Function
        ''' <summary>
        ''' Prints a non-fiscal document. For TP the equivalent action is the diagnostics printout.
        ''' </summary>
        Public Shared Sub PrintNoFiscal(config As CydeTra.cConfig)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.NoFiscalIF()
                Case "TP"
                    PrinterBridge.PrintDiagnostics()
                Case "TU"
                    FiscalPrinterService.NoFiscalIF()
                Case "BE", EmbeddedStrings.ReadString(210813)
                    BematechVE.NoFiscalIF()
                Case "PE"
                    FiscalPrinter.NoFiscalIF()
                Case "IT"
                    RigaVe.NoFiscalIF()
                Case "VM"
                    VmaxVe.NoFiscalIF()
                Case "DF"
                    DfiscalPrinter.NoFiscalIF()
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Only TF and VM receive lines. Every other branch calls the same parameterless routine
        ''' used by PrintNoFiscal, so the supplied text is not printed for those manufacturers.
        ''' </summary>
        Public Shared Sub PrintNoFiscalList(config As CydeTra.cConfig, lines As List(Of String))
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.NoFiscalIF(lines)
                Case "TP"
                    PrinterBridge.PrintDiagnostics()
                Case "TU"
                    FiscalPrinterService.NoFiscalIF()
                Case "BE", EmbeddedStrings.ReadString(210813)
                    BematechVE.NoFiscalIF()
                Case "PE"
                    FiscalPrinter.NoFiscalIF()
                Case "IT"
                    RigaVe.NoFiscalIF()
                Case "VM"
                    VmaxVe.NoFiscalIF(lines)
                Case "DF"
                    DfiscalPrinter.NoFiscalIF()
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Prints the printer's configuration for TF and TU. For TP this branch sends the bridge's
        ''' cancel command instead.
        ''' </summary>
        Public Shared Sub PrintConfiguration(config As CydeTra.cConfig)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.printConfiguracion()
                Case "TP"
                    PrinterBridge.SendCancelCommand()
                Case "TU"
                    FiscalPrinterService.printConfiguracion()
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Returns flags for TF and BE, and a new empty list for every other code. Exceptions are
        ''' not caught here, unlike GetFlags.
        ''' </summary>
        Public Shared Function GetFlagList(config As CydeTra.cConfig) As List(Of String)
            Select Case config.CodFabricante
                Case "TF"
                    Return FiscalPrinterService2.getFlag()
                Case "BE", EmbeddedStrings.ReadString(210813)
                    Return BematechVE.getFlag()
                Case Else
            End Select
            Return New List(Of String)
        End Function
        ''' <summary>
        ''' Restores default flags, and only on TF. Other codes do nothing.
        ''' </summary>
        Public Shared Sub SetDefaultFlag(config As CydeTra.cConfig)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.putFlagDefecto()
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Loads the configuration from ConfigStore itself instead of taking it as a parameter.
        ''' Only TF writes the configuration flags and reports the outcome. Every other code returns
        ''' False.
        ''' </summary>
        Public Shared Function SaveConfigurationFlag() As Boolean
            Dim config As CydeTra.cConfig = ConfigStore.LoadConfig()
            Select Case config.CodFabricante
                Case "TF"
                    Return FiscalPrinterService2.putFlagConfiguracion()
                Case Else
            End Select
            Return False
        End Function
        ''' <summary>
        ''' Sets save to True and writes the payment list to a JSON file named after the program
        ''' before dispatching, so the file is written for every manufacturer, even one with no
        ''' branch. For TP the dispatch calls the bridge's CancelPayment with the payment list.
        ''' </summary>
        Public Shared Sub SendCardPayment(config As CydeTra.cConfig, payments As CydeTra.cIntrPagoImpFiscal)
            payments.save = True
            Dim saved As Boolean = SharedServices.TextLogger.Objetos2jsonFiles(ProgramSettings.ProgramInfo.Nombre_Programa & "_TarjetasPagoImprFisc", payments)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.SendTarj(payments)
                Case "TP"
                    PrinterBridge.CancelPayment(payments)
                Case "TU"
                    FiscalPrinterService.SendTarj(payments)
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Resets the printer for TF, BE, PE and IT. Other codes do nothing, and exceptions reach
        ''' the caller.
        ''' </summary>
        Public Shared Sub ResetPrinter(config As CydeTra.cConfig)
            Select Case config.CodFabricante
                Case "TF"
                    FiscalPrinterService2.Reset()
                Case "BE", EmbeddedStrings.ReadString(210813)
                    BematechVE.Reset()
                Case "PE"
                    FiscalPrinter.Reset()
                Case "IT"
                    RigaVe.Reset()
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Loads the card/payment interface from the JSON file at PaymentSetFilePath. If that file
        ''' cannot be parsed it is deleted and a fresh object is returned, so the next call takes
        ''' the missing-file path.
        ''' </summary>
        Public Shared Function LoadPaymentInterface() As CydeTra.cIntrPagoImpFiscal
            Dim payments As New CydeTra.cIntrPagoImpFiscal
            If File.Exists(FiscalGlobals.PaymentSetFilePath) Then
                Try
                    payments = JsonConvert.DeserializeObject(Of CydeTra.cIntrPagoImpFiscal)(My.Computer.FileSystem.ReadAllText(FiscalGlobals.PaymentSetFilePath))
                Catch ex As Exception
                    File.Delete(FiscalGlobals.PaymentSetFilePath)
                End Try
            Else
                ' When no file exists, the default list holds one entry: card number 7 with code
                ' and description "Bicentenario".
                Dim cards As New List(Of CydeTra.cIntTarImpFiscal) From {
                New CydeTra.cIntTarImpFiscal With {.Nro = 7, .CodIP = "Bicentenario", .Descrip = "Bicentenario"}}
                payments.liPag = cards
            End If
            Return payments
        End Function
        ''' <summary>
        ''' Recomputes MaxSt for the current printer model before handing the transaction back to
        ''' ProcessTransaction with True as its second argument. Exceptions are logged and reported
        ''' as False.
        ''' </summary>
        Public Shared Function ReprocessTransaction(fiscalData As CydeTra.cCydeTra) As Boolean
            Try
                fiscalData.oConfig.MaxSt = FiscalCatalog.getMaxSt(FiscalGlobals.PrinterModel, fiscalData.oConfig)
                Return FiscalGlobals.ProcessTransaction(fiscalData, True)
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson(String.Format("error:{0} - StackTrace: {1}", ex.Message, ex.StackTrace))
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Only BE sends a currency setting to the printer. TF and every other code do nothing.
        ''' </summary>
        Public Shared Sub SetCurrency(config As CydeTra.cConfig)
            Select Case config.CodFabricante
                Case "TF"
                Case "BE"
                    BematechVE.putMoneda()
                Case Else
            End Select
        End Sub
#End Region


#Region "verificar ejecución Aplicación"
        ''' <summary>
        ''' Returns -1 when NoVerificarEjecucionApp is set. Otherwise it returns the p32 result for
        ''' this process's name and executable path, converted to Short, which GetPrinterStatus
        ''' reads as an instance count. An exception, including one from a value too large for
        ''' Short, is logged and gives 0.
        ''' </summary>
        Public Shared Function CheckAppRunning(config As CydeTra.cConfig) As Short
            Dim processName As String = Process.GetCurrentProcess().ProcessName
            Dim windowTitle As String = $"{FiscalGlobals.BaseDirectory} - {Process.GetCurrentProcess().ProcessName.Trim().Replace(".vshost", "")}".ToUpper.Trim
            If config.NoVerificarEjecucionApp Then
                Return -1
            Else
                Try
                    Return CShort(TalteRex.Funciones.procesos.p32(processName, Process.GetCurrentProcess().MainModule.FileName))
                Catch ex As Exception
                    Dim errorMessage As String = $"VerificarEjecucionAppRun error:{ex.Message} - stackTrace:{ex.StackTrace}"
                    SharedServices.TextLogger.TXTLogJson(errorMessage)
                    Return 0
                End Try
            End If
        End Function
#End Region

    End Class
End Namespace
