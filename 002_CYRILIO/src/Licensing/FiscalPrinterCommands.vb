' Drives the connected fiscal printer, choosing a code path from AppState.Manufacturer: make 0
' uses one shared TfhkaNet Tfhka object, make 2 uses ZemaImporter calls, and makes 3 and 4 use
' PfPrinterNative, which is opened and closed with OpenPort/ClosePort around each operation.
' ReadPrinterInfo fills AppState with the printer's counter, tax id and machine number and then
' validates the license against that number, so it must run before anything reads those fields.
' The report, cancel, drawer and tax-rate routines each open the port, send one or a few commands
' and close it again. They report progress through AddListEntry and report ZemaImporter results
' through ShowStatusDialog. ProgramTaxRates reads s3Data, which only ReadTaxRates stores, so calls
' that share module state depend on their order.
Imports TfhkaNet.IF
Imports System.IO.Ports
Imports System.Text
Imports CYRILIO

Namespace Licensing
Module FiscalPrinterCommands
    Private lastReportData As TfhkaNet.IF.VE.ReportData
    ''' <summary>
    ''' Holds the Z reports returned by the last date query in GetZReportTotals on make 0; each call
    ''' replaces the array.
    ''' </summary>
    Private zReports As TfhkaNet.IF.VE.ReportData()
    ''' <summary>
    ''' Status data read by ReadPrinterInfo on make 0; its counter, tax id and machine number are
    ''' copied into AppState straight away.
    ''' </summary>
    Private s1Data As TfhkaNet.IF.VE.S1PrinterData
    ''' <summary>
    ''' Only ReadTaxRates on make 0 sets this, and ProgramTaxRates reads its TypeTax1, so
    ''' ReadTaxRates has to run first for that branch to see current data.
    ''' </summary>
    Private s3Data As TfhkaNet.IF.VE.S3PrinterData
    ''' <summary>
    ''' One Tfhka instance serves every make-0 call; each routine opens it with OpenFpCtrl and
    ''' closes it with CloseFpCtrl, so two routines must not use it at the same time.
    ''' </summary>
    Private fiscalPrinter As TfhkaNet.IF.VE.Tfhka = New TfhkaNet.IF.VE.Tfhka()
    ''' <summary>
    ''' Latest answer string from a PfPrinterNative call on makes 3 and 4; each call overwrites it,
    ''' and only PrintZReportByNumber and CancelOpenDocument pass it on to the log or the list.
    ''' </summary>
    Private lastResponse$ = ""
    Private statusFlag As Boolean
    ''' <summary>
    ''' Returns True when a machine number ended up in AppState.ReservedText. It clears the AppState
    ''' fields, reads them from the printer for the current make, maps the number's prefix to
    ''' ReservedValue, then passes the number to ValidateLicense and adjusts the counter or state
    ''' from the answer. A failure inside a make's Try before the number is stored leaves it empty,
    ''' so the result is False.
    ''' </summary>
    Public Function ReadPrinterInfo() As Boolean

        ' Cleared first so that a make that fails, or one with no branch below such as 1, leaves
        ' empty values rather than those of an earlier read.
        AppState.ReservedCounter = 0
        AppState.TaxId = ""
        AppState.ReservedText = ""
        Database.ExecuteCommand(StringTable.GetString(66919), False)

        Dim licenseResponse As cRespLicencia
        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
                        Case 0
                            Try
                                ' ReservedSwitch records whether the port opened; when it is False
                                ' nothing is read and the cleared values stay.
                                AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                                If AppState.ReservedSwitch Then
                                AddListEntry(StringTable.GetString(66988))

                                    s1Data = fiscalPrinter.GetS1PrinterData()
                                    AppState.ReservedCounter = s1Data.DailyClosureCounter
                                    AppState.TaxId = s1Data.RIF
                                    AppState.ReservedText = s1Data.RegisteredMachineNumber
                                    ' Machine numbers with this prefix get one extra fixed command
                                    ' before the port is closed; the same prefix is also one of
                                    ' the cases mapped after the Select.
                                    If UCase(Left(AppState.ReservedText, 3)) = StringTable.GetString(67079) Then
                                        Dim res = fiscalPrinter.SendCmd(StringTable.GetString(67086))
                                    End If
                                    fiscalPrinter.CloseFpCtrl()
                                End If

                            Catch ex2 As Exception
                                fiscalPrinter.CloseFpCtrl()
                                Database.WriteLog(ex2.Message, 1, True)
                            End Try
                            ' Runs after the Try whatever happened inside it, so the control is
                            ' closed even when OpenFpCtrl returned False or a read threw.
                            fiscalPrinter.CloseFpCtrl()
                        Case 2
                            Try
                                ' Space-filled buffers of 18, 15 and 15 characters handed to
                                ' ZemaImporter; Trim$ below removes the padding, so a buffer that
                                ' comes back untouched ends up as an empty string.
                                Dim RIF As String = Space(18)
                                Dim MarcaYModelo As String = Space(15)
                                Dim SerialNro As String = Space(15)
                                Dim res As Integer = ZemaImporter.ReadTaxIdAndModel(RIF, MarcaYModelo)
                                res = ZemaImporter.ReadSerial(SerialNro)
                                AppState.TaxId = Trim$(RIF)
                                AppState.ReservedText = Trim$(SerialNro)
                                ' Both empty means neither read gave data; the user is warned but
                                ' the method carries on, runs the license check and returns False.
                                If AppState.TaxId = "" And AppState.ReservedText = "" Then
                                    Dim res1 = MsgBox(StringTable.GetString(67099), vbOKOnly, StringTable.GetString(14697))
                                End If
                                
                            Catch ex As Exception
                        
                            End Try

                        Case 3, 4
                            Try
                                ' A fixed substring is removed from the configured port name
                                ' before OpenPort, as in every make 3/4 routine in this module.
                                Dim ComPuerto = AppState.Port.Replace(StringTable.GetString(67335), "")

                                lastResponse = PfPrinterNative.OpenPort(ComPuerto)

                                lastResponse = PfPrinterNative.GetSerialNumber()

                                ' The answer to the serial request is read back through
                                ' GetLastDocument as a comma-separated line; field 2 gives the
                                ' machine number and field 3 the tax id, so a line with fewer than
                                ' four fields throws into the empty Catch.
                                Dim lst As Object() = PfPrinterNative.GetLastDocument().Split(New Char() {","})
                                ' CallByName invokes a member, named by a string, on field 2 with
                                ' two string arguments, and its result becomes the stored machine
                                ' number.
                                AppState.ReservedText = CStr(CallByName(lst(2), StringTable.GetString(67342), CallType.Get, StringTable.GetString(67357), StringTable.GetString(67378)))
                                AppState.TaxId = lst(3)


                                lastResponse = PfPrinterNative.GetStatus(StringTable.GetString(67399))

                                ' A second status query is read back the same way. Field 11
                                ' becomes the counter when the line has at least 12 fields, and 45
                                ' is used otherwise: for example, a line of 10 fields gives 45.
                                Dim lst1 As Object() = PfPrinterNative.GetLastDocument().Split(New Char() {","})
                                AppState.ReservedCounter = If(lst1.Length > 11, lst1(11), 45)

                                lastResponse = PfPrinterNative.ClosePort()
                            
                            Catch ex As Exception
                                
                            End Try

                    End Select

        ' The first three characters of the machine number pick the text stored in ReservedValue;
        ' an empty or unmatched prefix leaves ReservedValue as it was before this call, because
        ' nothing above clears it.
        Dim tipo As String = Left(AppState.ReservedText, 3)

        Select Case tipo
            Case StringTable.GetString(67402)
                AppState.ReservedValue = StringTable.GetString(67528)
            Case StringTable.GetString(67409)
                AppState.ReservedValue = StringTable.GetString(67551)
            Case StringTable.GetString(67416)
                AppState.ReservedValue = StringTable.GetString(67562)
            Case StringTable.GetString(67423)
                AppState.ReservedValue = StringTable.GetString(67581)
            Case StringTable.GetString(67430)
                AppState.ReservedValue = StringTable.GetString(67610)
            Case StringTable.GetString(67437)
                AppState.ReservedValue = StringTable.GetString(67641)
            Case StringTable.GetString(67444)
                AppState.ReservedValue = StringTable.GetString(67672)
            Case StringTable.GetString(67451)
                AppState.ReservedValue = StringTable.GetString(67703)
            Case StringTable.GetString(67079)
                AppState.ReservedValue = StringTable.GetString(67726)
            Case StringTable.GetString(67458)
                AppState.ReservedValue = StringTable.GetString(67747)
            Case StringTable.GetString(67465)
                AppState.ReservedValue = StringTable.GetString(67774)
            Case StringTable.GetString(67472)
                AppState.ReservedValue = StringTable.GetString(67789)
            Case StringTable.GetString(67479)
                AppState.ReservedValue = StringTable.GetString(67818)
            Case StringTable.GetString(67486)
                AppState.ReservedValue = StringTable.GetString(67843)
            Case StringTable.GetString(67493)
                AppState.ReservedValue = StringTable.GetString(67868)
            Case StringTable.GetString(67500)
                AppState.ReservedValue = StringTable.GetString(67883)
            Case StringTable.GetString(67507)
                AppState.ReservedValue = StringTable.GetString(67902)
            Case StringTable.GetString(67514)
                AppState.ReservedValue = StringTable.GetString(67921)
            Case StringTable.GetString(67521)
                AppState.ReservedValue = StringTable.GetString(67948)
                AppState.ReservedValue = StringTable.GetString(67961)
                AppState.ReservedValue = StringTable.GetString(67974)
        End Select

        ' Runs on every path, even with an empty machine number; DiasLicencia from the answer goes
        ' into AppGlobals._sessionId.
        licenseResponse = AppState.ValidateLicense(AppState.ReservedText)
        AppGlobals._sessionId = licenseResponse.DiasLicencia
        ' In demo mode ReservedValue is overwritten and the counter is capped at DefaultTimeout:
        ' with counter 120 and DefaultTimeout 30 it becomes 30, while with counter 10 it stays 10.
        If licenseResponse.IsDemo Then
            AppState.ReservedValue = StringTable.GetString(67987)
            AppState.ReservedCounter = If(AppState.DefaultTimeout > AppState.ReservedCounter, AppState.ReservedCounter, AppState.DefaultTimeout)
        Else
            ' Nothing in this method sets ReservedState back to False, so a later demo result
            ' leaves an earlier True in place.
            AppState.ReservedState = True
        End If

        Return If(AppState.ReservedText = "", False, True)
    End Function


    ''' <summary>
    ''' Prints an X report on the current make, then adds the same completion line to the list even
    ''' when make 0 failed to open or threw.
    ''' </summary>
    Public Sub RunXReport() 'imprimirxreport

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0
                Try
                    AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                    If AppState.ReservedSwitch Then
                        fiscalPrinter.PrintXReport()
                        fiscalPrinter.CloseFpCtrl()
                    End If

                Catch ex As Exception
                    AddListEntry(ex.Message)
                End Try
            Case 2
                ' LastResult keeps the code so that ShowStatusDialog can turn it into a message: 0
                ' gives an error box, and 1 or -27 trigger a detailed status read.
                ZemaImporter.LastResult = ZemaImporter.PrintXReport()
                ShowStatusDialog("", "", ZemaImporter.LastResult, StringTable.GetString(67996))

            ' This branch has no Try, so an exception from PfPrinterNative reaches the caller and
            ' skips ClosePort and the final list entry.
            Case 3, 4
                lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))
                lastResponse = PfPrinterNative.XReport()
                lastResponse = PfPrinterNative.ClosePort()


        End Select

        AddListEntry(StringTable.GetString(68015))

    End Sub
    ''' <summary>
    ''' Follows the same flow as RunXReport but for the Z report; make 2 also catches exceptions and
    ''' shows them in a box titled with AppGlobals._logFolder.
    ''' </summary>
    Public Sub RunZReport()

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0
                Try

                    AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                    If AppState.ReservedSwitch Then
                        fiscalPrinter.PrintZReport()
                        fiscalPrinter.CloseFpCtrl()
                    End If

                Catch ex As Exception
                    AddListEntry(ex.Message)
                End Try
            Case 2
                Try

                    ' Empty strings passed to PrintZReport; their values after the call are not
                    ' read here.
                    Dim vta As String = ""
                    Dim cdv As String = ""

                    ZemaImporter.LastResult = ZemaImporter.PrintZReport(vta, cdv)
                    Dim result = ShowStatusDialog("", "", ZemaImporter.LastResult, StringTable.GetString(68046))
                Catch ex As Exception
                    Dim result = MsgBox(ex.Message, vbOKOnly, AppGlobals._logFolder)
                End Try

            Case 3, 4
                lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))
                lastResponse = PfPrinterNative.ZReport()
                lastResponse = PfPrinterNative.ClosePort()


        End Select

        AddListEntry(StringTable.GetString(68069))
    End Sub
    ''' <summary>
    ''' Reprints a single stored Z report by giving the same number as both ends of a range, for
    ''' each make.
    ''' </summary>
    Public Sub PrintZReportByNumber(reportNumber As Integer) 'PrintZreport

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0
                Try
                    AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                    If AppState.ReservedSwitch Then
                        AddListEntry(StringTable.GetString(68120) + reportNumber.ToString() + StringTable.GetString(68169))
                        fiscalPrinter.PrintZReport(Int(reportNumber), Int(reportNumber))
                        fiscalPrinter.CloseFpCtrl()
                    End If

                Catch ex As Exception
                    ' On failure the port is closed before the message goes to the list and,
                    ' together with the exception text, to the log.
                    Dim msg As String = String.Format(StringTable.GetString(68176), reportNumber)
                    fiscalPrinter.CloseFpCtrl()
                    AddListEntry(msg)
                    Database.WriteLog(msg & StringTable.GetString(68247) & ex.Message, 1, True)

                End Try
            Case 2
                ' Zero-padded to four digits, so 7 becomes "0007"; PadLeft never trims, so 12345
                ' stays five digits.
                Dim lsTmp$ = reportNumber.ToString.PadLeft(4, "0")
                Dim res As Integer = ZemaImporter.PrintZReportRange(lsTmp, lsTmp)
                AddListEntry(StringTable.GetString(68120) + lsTmp + StringTable.GetString(68169))

            Case 3, 4
                Dim lsTmp$ = reportNumber.ToString.PadLeft(4, "0")
                lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))

                ' Each step's PfPrinterNative answer is logged with the port or the report number,
                ' which gives a trace when the reprint fails.
                Database.WriteLog(String.Format(StringTable.GetString(68252), AppState.Port, lastResponse), 1, True)
                lastResponse = PfPrinterNative.NumberMemoryReport(lsTmp, lsTmp, StringTable.GetString(68289))

                Database.WriteLog(String.Format(StringTable.GetString(68292), lsTmp, lastResponse), 1, True)
                lastResponse = PfPrinterNative.ClosePort()
                Database.WriteLog(String.Format(StringTable.GetString(68339), AppState.Port, lastResponse), 1, True)
                AddListEntry(String.Format(StringTable.GetString(68372), lsTmp))
        End Select
    End Sub
    ''' <summary>
    ''' For make 0, builds one raw command from a type code and two numbers and sends it with
    ''' SendCmd. reportType 0, 1 or 2 picks the command prefix, and any other value leaves the
    ''' prefix empty while the command is still sent.
    ''' </summary>
    Public Sub PrintZReportRange(reportType As Integer, fromNumber As Integer, toNumber As Integer) 'PrintZreportRango

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0

                Dim lsTmp As String = ""
                Select Case reportType
                    Case 0
                        lsTmp = StringTable.GetString(68433)
                    Case 1
                        lsTmp = StringTable.GetString(8743)
                    Case 2
                        lsTmp = StringTable.GetString(68436)
                End Select

                AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                If AppState.ReservedSwitch Then
                    ' The format string receives the prefix, the from number and the to number as
                    ' arguments 0, 1 and 2.
                    Dim lsRespuesta As String = String.Format(StringTable.GetString(68439), lsTmp, fromNumber, toNumber)
                    Dim ebResult1 As Boolean = fiscalPrinter.SendCmd(lsRespuesta)
                    fiscalPrinter.CloseFpCtrl()
                End If


            Case 2
                Dim i As Integer
                For i = fromNumber To toNumber


                Next
        End Select

    End Sub
    ''' <summary>
    ''' Works like PrintZReportRange with dates instead of numbers, for make 0 only. The dates are
    ''' formatted by String.Format, so their text depends on the placeholders in the format string
    ''' and, where those give no pattern, on the current culture.
    ''' </summary>
    Public Sub PrintZReportDateRange(reportType As Integer, fromDate As Date, toDate As Date) 'PrintZreportRangoFechas

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0

                Dim lsTmp As String = ""
                Select Case reportType
                    Case 0
                        lsTmp = StringTable.GetString(68492)
                    Case 1
                        lsTmp = StringTable.GetString(68495)
                    Case 2
                        lsTmp = StringTable.GetString(68498)
                End Select

                AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                If AppState.ReservedSwitch Then
                    Dim lsRespuesta As String = String.Format(StringTable.GetString(68501), lsTmp, fromDate, toDate)
                    Dim ebResult1 As Boolean = fiscalPrinter.SendCmd(lsRespuesta)
                    fiscalPrinter.CloseFpCtrl()
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Make 0 sends nothing, but the final list entry is still added. Make 2 resets the open
    ''' document and shows the result. Makes 3 and 4 cancel and then reset, listing each raw answer.
    ''' </summary>
    Public Sub CancelOpenDocument()

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0

            Case 2
                ZemaImporter.LastResult = ZemaImporter.ResetDocument()

                Dim result = ShowStatusDialog("", "", ZemaImporter.LastResult, StringTable.GetString(68554))


            Case 3, 4
                lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))

                AddListEntry(String.Format(StringTable.GetString(68601), lastResponse))

                lastResponse = PfPrinterNative.CancelDocument(StringTable.GetString(8743), StringTable.GetString(4382))

                AddListEntry(String.Format(StringTable.GetString(68601), lastResponse))


                ' Reset comes after the cancel and before ClosePort, so the printer is cleared
                ' while the port is still open; every answer is listed with the same format.
                lastResponse = PfPrinterNative.Reset()
                AddListEntry(String.Format(StringTable.GetString(68601), lastResponse))
                lastResponse = PfPrinterNative.ClosePort()
                AddListEntry(String.Format(StringTable.GetString(68601), lastResponse))


        End Select

        AddListEntry(StringTable.GetString(68620))
    End Sub
    Public Sub PrintNonFiscalDocument()

        Dim ebResult1 As Boolean

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0
                AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                If AppState.ReservedSwitch Then
                    ebResult1 = fiscalPrinter.SendCmd(StringTable.GetString(68651))
                    ebResult1 = fiscalPrinter.SendCmd(StringTable.GetString(68720))
                End If
                ' Unlike the other make-0 routines, this CloseFpCtrl runs even when the port did
                ' not open.
                fiscalPrinter.CloseFpCtrl()

            Case 2


                ' The two fixed pieces are joined into one command for SendCommand; EndCommand
                ' then finishes it after a one-second pause, and each result gets its own status
                ' dialog with the same title.
                Dim tmpstr As String = ""

                tmpstr = tmpstr & StringTable.GetString(68779)
                tmpstr = tmpstr & StringTable.GetString(68866)
                ZemaImporter.LastResult = ZemaImporter.SendCommand(tmpstr)
                ShowStatusDialog("", "", ZemaImporter.LastResult, StringTable.GetString(68933))

                System.Threading.Thread.Sleep(1000)
                ZemaImporter.LastResult = ZemaImporter.EndCommand()
                ShowStatusDialog("", "", ZemaImporter.LastResult, StringTable.GetString(68933))


            Case 3, 4
                lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))
                ' Opens an invoice, prints two fixed lines and closes it as the non-fiscal document
                ' for these makes.
                lastResponse = PfPrinterNative.OpenInvoice()

                lastResponse = PfPrinterNative.InvoiceLine(StringTable.GetString(68952))

                lastResponse = PfPrinterNative.InvoiceLine(StringTable.GetString(69019))
                lastResponse = PfPrinterNative.CloseInvoice()
                lastResponse = PfPrinterNative.ClosePort()


        End Select
        ' Adds the same list entry as CancelOpenDocument.
        AddListEntry(StringTable.GetString(68620))
    End Sub
    ''' <summary>
    ''' Only makes 2 and 3 open the drawer; make 0 and make 4, which shares the make 3 branch
    ''' elsewhere, do nothing here.
    ''' </summary>
    Public Sub OpenDrawer()

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 2
                Dim res As Integer = ZemaImporter.OpenDrawer()
            Case 3
                lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))
                lastResponse = PfPrinterNative.OpenDrawer()
                lastResponse = PfPrinterNative.ClosePort()
        End Select
    End Sub
    ''' <summary>
    ''' Returns the three tax codes for the current make; a failed read on make 0 or 2 returns an
    ''' empty TAXES.
    ''' </summary>
    Public Function ReadTaxRates() As TAXES
        Dim lstaxes As New TAXES
        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0
                Try
                    AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                    ' Keeping the S3 data in the module field is what lets ProgramTaxRates read
                    ' TypeTax1 later.
                    s3Data = fiscalPrinter.GetS3PrinterData()
                    lstaxes = New TAXES With {.GeneralTaxCode = s3Data.Tax1, .ReducedTaxCode = s3Data.Tax2, .AdditionalTaxCode = s3Data.Tax3}
                    fiscalPrinter.CloseFpCtrl()

                Catch ex As Exception
                    lstaxes = New TAXES
                End Try

            Case 2
                Dim lsRespuesta As String

                ' The 12-character buffer is filled by ZemaImporter. On LastResult 1 it is split
                ' on commas, and the first two characters of each of the first three fields become
                ' the codes, so "1200,0800,2200" gives 12, 08 and 22. Fewer than three fields
                ' throws, because this branch has no Try.
                lsRespuesta = Space(12)

                ZemaImporter.LastResult = ZemaImporter.ReadTaxRates(lsRespuesta)

                If ZemaImporter.LastResult = 1 Then
                    Dim aLstDatos As Object = lsRespuesta.Split(New Char() {","})

                    lstaxes = New TAXES With {.GeneralTaxCode = Left(aLstDatos(0), 2), .ReducedTaxCode = Left(aLstDatos(1), 2), .AdditionalTaxCode = Left(aLstDatos(2), 2)}

                End If
            Case 3, 4
                ' Makes 3 and 4 do not read rates; all three codes are returned as 0.
                lstaxes = New TAXES With {.GeneralTaxCode = 0, .ReducedTaxCode = 0, .AdditionalTaxCode = 0}
        End Select

        Return lstaxes
    End Function


    ''' <summary>
    ''' Right-pads each code with zeros to four characters, so "12" becomes "1200" and "8" becomes
    ''' "8000"; longer codes are left unchanged. The padded codes are then sent by the branch for
    ''' the current make.
    ''' </summary>
    Public Sub ProgramTaxRates(rates As TAXES)
        Dim tasagen = rates.GeneralTaxCode.PadRight(4, "0")
        Dim tasared = rates.ReducedTaxCode.PadRight(4, "0")
        Dim tasaluj = rates.AdditionalTaxCode.PadRight(4, "0")

        Dim printerModel = AppState.Manufacturer
        Select Case printerModel
            Case 0

                AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                Try

                    ' TypeTax1 from the last ReadTaxRates decides which of two fixed commands is
                    ' sent: the value 2 takes the second command and anything else the first. The
                    ' chosen value is logged first.
                    Dim strTempStr As Integer = s3Data.TypeTax1
                    Dim reportetasas As String = ""

                    Database.WriteLog(CStr(strTempStr), 1, True)

                    If strTempStr <> 2 Then
                        Dim ebResult = fiscalPrinter.SendCmd(StringTable.GetString(69074))
                        Database.WriteLog(StringTable.GetString(69109) + ebResult.ToString, 1, True)
                    Else
                        Dim ebResult = fiscalPrinter.SendCmd(StringTable.GetString(69114))
                        Database.WriteLog(StringTable.GetString(69149) + ebResult.ToString, 1, True)
                    End If

                    ' A third fixed command follows either choice; every SendCmd result is logged
                    ' except this one.
                    Dim ebResult1 = fiscalPrinter.SendCmd(StringTable.GetString(69154))

                Catch ex As Exception
                    Dim results = MsgBox(ex.Message, vbOKOnly, AppGlobals._logFolder)
                End Try

                ' Sits outside the Try, so the control is closed after an error as well.
                fiscalPrinter.CloseFpCtrl()

            Case 2

                Dim lstasas As String

                ' A fixed substring is removed from each padded rate, and the three are joined
                ' into one string that SetTaxRates receives together with the count 3.
                lstasas = Replace(tasagen, StringTable.GetString(391), "") & Replace(tasared, StringTable.GetString(391), "") & Replace(tasaluj, StringTable.GetString(391), "")
                Try
                    ' Shows the combined string and blocks until the user dismisses it, then logs
                    ' it and waits half a second before sending.
                    MsgBox(lstasas)
                    Database.WriteLog(lstasas, 1, True)
                    System.Threading.Thread.Sleep(500)
                    ZemaImporter.LastResult = ZemaImporter.SetTaxRates(3, lstasas)
                    Database.WriteLog(ZemaImporter.LastResult, 1, True)
                Catch ex As Exception
                    Dim result = MsgBox(ex.Message, vbOKOnly, AppGlobals._logFolder)
                End Try
            Case 3, 4
                Try
                    lastResponse = PfPrinterNative.OpenPort(AppState.Port.Replace(StringTable.GetString(67335), ""))
                    lastResponse = PfPrinterNative.ChangeTaxRate(tasagen, tasared, tasaluj)
                    lastResponse = PfPrinterNative.ClosePort()

                Catch ex As Exception
                    ' The catch also calls ClosePort, so the port is released when OpenPort or
                    ' ChangeTaxRate throws.
                    Dim results = MsgBox(StringTable.GetString(69159) & ex.Message & StringTable.GetString(15795), vbOKOnly, StringTable.GetString(69214))
                    lastResponse = PfPrinterNative.ClosePort()

                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Every progress line in this module goes through here: the current date and time, a fixed
    ''' separator, then the message, added to the list on the main form.
    ''' </summary>
    Sub AddListEntry(ByVal message As String)
        Dim Resp = My.Forms.FrmPpal.List.Items.Add(Now & StringTable.GetString(69269) & message)
    End Sub
    ''' <summary>
    ''' For make 0, sums the Z reports of one day, each amount being sales minus returns. Exento is
    ''' the exempt total, Base the three rate bases, TaxAmount their taxes, Total the sum of all
    ''' three, and ZNumber the count of reports. For example, two reports with exempt sales of 100
    ''' and 50 and exempt returns of 10 and 0 give Exento 140. Other makes get an empty result.
    ''' </summary>
    Public Function GetZReportTotals(reportDate As Date) As cRptZDate
        Dim nrozs As Integer = 0
        Dim exentos As Decimal = 0.00
        Dim bases As Decimal = 0.00
        Dim taxes As Decimal = 0.00
        Dim totales As Decimal = 0.00

        Dim crptz As New cRptZDate
        Select Case AppState.Manufacturer
            Case 0
                Try
                    AppState.ReservedSwitch = fiscalPrinter.OpenFpCtrl(AppState.Port)
                    zReports = fiscalPrinter.GetZReport(reportDate, reportDate)
                    ' ZNumber is the number of reports found for the day, not a report number; a
                    ' day with no reports gives 0 and zero totals.
                    nrozs = zReports.Length
                    For Each itm In zReports
                        exentos += itm.FreeSalesTax - itm.FreeTaxDevolution
                        bases += itm.GeneralRate1Sale + itm.ReducedRate2Sale + itm.AdditionalRate3Sale - (itm.GeneralRateDevolution + itm.ReducedRateDevolution + itm.AdditionalRateDevolution)
                        taxes += itm.GeneralRate1Tax + itm.ReducedRate2Tax + itm.AdditionalRate3Tax - (itm.GeneralRateTaxDevolution + itm.ReducedRateTaxDevolution + itm.AdditionalRateTaxDevolution)
                    Next
                    totales = exentos + bases + taxes
                    With crptz
                        .ZNumber = nrozs
                        .Exento = exentos
                        .Base = bases
                        .TaxAmount = taxes
                        .Total = totales
                    End With
                    fiscalPrinter.CloseFpCtrl()
                    Return crptz
                Catch ex As Exception
                    ' On error the partly summed values are dropped, and an empty result is
                    ' returned after the message.
                    crptz = New cRptZDate
                    fiscalPrinter.CloseFpCtrl()
                    Dim res = MsgBox(StringTable.GetString(69280), vbOKOnly, AppGlobals._logFolder)
                End Try
        End Select

        Return crptz

    End Function
    ''' <summary>
    ''' The stored Z reports numbered fromNumber..toNumber, as the printer gives them. Only make 0 is read;
    ''' other makes, or a failed read, give none.
    ''' </summary>
    Public Function ReadZReports(fromNumber As Integer, toNumber As Integer) As TfhkaNet.IF.VE.ReportData()
        Dim reports As TfhkaNet.IF.VE.ReportData() = {}
        Select Case AppState.Manufacturer
            Case 0
                Try
                    ' Uses the number overload of GetZReport, where GetZReportTotals uses the date
                    ' overload; the control is closed after the Try whether the read worked or
                    ' not.
                    If fiscalPrinter.OpenFpCtrl(AppState.Port) Then reports = fiscalPrinter.GetZReport(fromNumber, toNumber)
                Catch ex As Exception
                    Database.WriteLog(ex.Message, 1, True)
                End Try
                fiscalPrinter.CloseFpCtrl()
        End Select
        Return reports
    End Function
    ''' <summary>
    ''' Maps a status code to a fixed list entry; a code with no case adds nothing.
    ''' </summary>
    Private Sub LogStatusCode(statusCode As String)
        Dim code = statusCode
        Select Case code
            Case 0
                AddListEntry(StringTable.GetString(69416))
            Case 1
                AddListEntry(StringTable.GetString(69459))
            Case 2
                AddListEntry(StringTable.GetString(69494))
            Case 3
                AddListEntry(StringTable.GetString(69567))
            Case 50
                AddListEntry(StringTable.GetString(69654))

            Case 54
                AddListEntry(StringTable.GetString(69735))
            Case 58
                AddListEntry(StringTable.GetString(69780))
            Case StringTable.GetString(69827)
                AddListEntry(StringTable.GetString(69832))
            Case 60
                AddListEntry(StringTable.GetString(69875))
            Case 64
                AddListEntry(StringTable.GetString(69910))
            Case 6
                AddListEntry(StringTable.GetString(69959))
            Case 70
                AddListEntry(StringTable.GetString(70006))
            Case 80
                AddListEntry(StringTable.GetString(70103))
            Case 89
                AddListEntry(StringTable.GetString(70156))
            Case 90
                AddListEntry(StringTable.GetString(70201))
            Case 91
                AddListEntry(StringTable.GetString(70230))
            Case 99
                AddListEntry(StringTable.GetString(70277))

        End Select
    End Sub


    ''' <summary>
    ''' Turns a ZemaImporter result code into a message box. The result is True only from the last
    ''' branch, where no status bits are set. Every other path ends without a Return and so gives
    ''' False, the Boolean default.
    ''' </summary>
    Public Function ShowStatusDialog(ByVal message As String, ByVal detail As String, ByVal statusCode As Integer, title As String) As Boolean
        Dim lsmsg, lsTitle As String
        Dim SError As Integer
        Dim hilera As Integer = 0
        Dim hileraprinter As Integer = 0
        Dim lsRespuesta = ""

        If statusCode = 0 Then
            Dim result = MsgBox(StringTable.GetString(70324), MsgBoxStyle.Critical, title)
        Else
            ' Only these two codes fetch the printer status; for any other non-zero code hilera
            ' and SError stay 0, so control goes to the last branch.
            If statusCode = 1 Or statusCode = -27 Then
                Dim rta As Integer
                rta = ZemaImporter.GetPrinterStatus(hileraprinter, hilera, SError)
                ' Str gives non-negative numbers a leading space, so each of the three values in
                ' lsRespuesta starts with one.
                lsRespuesta = Str(hileraprinter) + StringTable.GetString(391) + Str(hilera) + StringTable.GetString(391) + Str(SError)
            End If

            Dim z As Integer

            ' z marks that the caller passed a message; it selects between the two message layouts
            ' below.
            If message <> "" And statusCode <> 0 Then
                z = 1
            End If

            ' A printer status of 21 gets its own fixed message, checked before any bits are
            ' decoded, and returns False.
            If hileraprinter = 21 Then
                MsgBox(StringTable.GetString(70403), MsgBoxStyle.Information, title)
            ElseIf hilera <> 0 Or SError <> 0 Then

                ' Each bit of hilera, from 128 down to 1, appends its text to lsTitle and is then
                ' subtracted, so the lower tests see only what remains: 72 adds the 64 text and
                ' then the 8 text.
                If hilera >= 128 Then
                    lsTitle = StringTable.GetString(70500)
                    hilera = hilera - 128
                End If
                If hilera >= 64 Then
                    lsTitle = lsTitle + StringTable.GetString(70527)
                    hilera = hilera - 64
                End If
                If hilera >= 32 Then
                    lsTitle = lsTitle + StringTable.GetString(70550)
                    hilera = hilera - 32
                End If
                If hilera >= 16 Then
                    lsTitle = lsTitle + StringTable.GetString(70587)
                    hilera = hilera - 16
                End If
                If hilera >= 8 Then
                    lsTitle = lsTitle + StringTable.GetString(70626)
                    hilera = hilera - 8
                End If
                If hilera >= 4 Then
                    lsTitle = lsTitle + StringTable.GetString(70697)
                    hilera = hilera - 4
                End If
                If hilera >= 2 Then
                    lsTitle = lsTitle + StringTable.GetString(70738)
                    hilera = hilera - 2
                End If
                If hilera >= 1 Then
                    lsTitle = lsTitle + StringTable.GetString(70781)
                    hilera = hilera - 1
                End If
                ' SError is decoded the same way, and its texts are appended after those of
                ' hilera.
                If SError >= 128 Then
                    lsTitle = lsTitle + StringTable.GetString(70872)
                    SError = SError - 128
                End If
                If SError >= 64 Then
                    lsTitle = lsTitle + StringTable.GetString(70949)
                    SError = SError - 64
                End If
                If SError >= 32 Then
                    lsTitle = lsTitle + StringTable.GetString(70992)
                    SError = SError - 32
                End If
                If SError >= 16 Then
                    lsTitle = lsTitle + StringTable.GetString(71027)
                    SError = SError - 16
                End If
                If SError >= 8 Then
                    lsTitle = lsTitle + StringTable.GetString(71074)
                    SError = SError - 8
                End If
                If SError >= 4 Then
                    lsTitle = lsTitle + StringTable.GetString(71157)
                    SError = SError - 4
                End If
                If SError >= 2 Then
                    lsTitle = lsTitle + StringTable.GetString(71212)
                    SError = SError - 2
                End If
                If SError >= 1 Then
                    lsTitle = lsTitle + StringTable.GetString(71283)
                    SError = SError - 1
                End If

                ' With a caller message, the raw status, the decoded texts and the message are
                ' joined with a fixed separator; without one, a format string lays out the raw
                ' status and the texts.
                If z <> 0 Then
                    lsmsg = StringTable.GetString(71326) + lsRespuesta + StringTable.GetString(3196) + lsTitle + StringTable.GetString(3196) + message

                Else : lsmsg = String.Format(StringTable.GetString(71375), lsRespuesta, StringTable.GetString(3945), StringTable.GetString(3948), lsTitle)
                End If

                Dim result = MsgBox(lsmsg, MsgBoxStyle.Information, title)

            Else
                ' With no caller message lsmsg stays Nothing, and in VB Nothing <> "" is False, so
                ' no box is shown and the result is still True.
                If z <> 0 Then
                    lsmsg = message + detail

                End If

                If lsmsg <> "" Then
                    Dim result = MsgBox(lsmsg, MsgBoxStyle.Information, title)
                End If

                Return True
            End If
        End If
    End Function


End Module
End Namespace
