' Runs the main form's fiscal-printer and ledger screens. RefreshMainScreen reloads AppState and
' printer info into labels, combo boxes and button states, and the tile and button handlers call
' FiscalPrinterCommands only when AppState.ReservedText is non-empty. The search controls switch
' between a number range and a date range according to cbTipoBusqueda. The report tab resets its
' date pickers and printer list each time TabPpal changes tab. Report generation branches on
' cbReportesTipo and AppState.BranchCode, and _stateFlag, set in RefreshMainScreen, decides
' whether MTGaveta refreshes the screen or opens the drawer.
Imports DevComponents.DotNetBar
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports Licensing

Namespace CYRILIO
Partial Public Class FrmPpal

    ''' <summary>
    ''' Settings are reloaded first so every label, enable state and flag below reflects the current
    ''' AppState. Both combo lists are cleared before items are added, so repeated calls from the
    ''' Z-save and refresh clicks never duplicate entries.
    ''' </summary>
    Private Sub RefreshMainScreen()
        Call AppState.LoadSettings()
        Dim bTabpantallas As Boolean = FiscalPrinterCommands.ReadPrinterInfo()
        LbEmpre.Text = AppState.SazName
        LBID.Text = AppState.TaxId
        ' With an empty ReservedText both labels show fixed string-table text. Otherwise the model
        ' label shows ReservedValue and the serial label shows ReservedText.
        lbModelo.Text = If(AppState.ReservedText = "", StringTable.GetString(65842), AppState.ReservedValue)
        lbSerial.Text = If(AppState.ReservedText = "", StringTable.GetString(65893), AppState.ReservedText)
        FechaA.Value = Now()

        LbEmpre.ForeColor = Color.White
        lbModelo.ForeColor = Color.White
        LBID.ForeColor = Color.White
        lbSerial.ForeColor = Color.White
        Tab4.Parent = TabPpal
        Tab5.Parent = TabPpal

        ' Item order fixes the index later passed to the printer range commands as the document
        ' type: first item 0, second 1, third 2.
        With cbTipoDoc
            .Items.Clear()
            Dim iIndex As Integer = .Items.Add(StringTable.GetString(65926))
            iIndex = .Items.Add(StringTable.GetString(65941))
            iIndex = .Items.Add(StringTable.GetString(65972))
        End With
        cbTipoDoc.SelectedIndex = 0

        With cbTipoBusqueda
            .Items.Clear()
            Dim iIndex As Integer = .Items.Add(StringTable.GetString(63830))
            iIndex = .Items.Add(StringTable.GetString(64204))
        End With
        ' Changing the index from -1 after Clear raises OnSearchTypeChanged, which shows the
        ' number inputs and hides the date pickers. The date pickers are hidden again just below.
        cbTipoBusqueda.SelectedIndex = 0
        dtFechaDesde.Visible = False
        dtFechaHasta.Visible = False
        TxLeer.Visible = False
        BTGuardarZ.Visible = False
        BTZSaver.Visible = False
        ZNumberButton.Enabled = AppState.ReservedState
        ZDayButton.Enabled = AppState.ReservedState
        NumberButton.Enabled = AppState.ReservedState
        ' The title is replaced only for a positive counter. At zero it keeps whatever text it
        ' already had.
        If AppState.ReservedCounter > 0 Then
            MTGuardarZ.TitleText = AppState.ReservedCounter.ToString
        End If
        Tab2.Text = StringTable.GetString(63246)
        MTGaveta.Text = StringTable.GetString(62706)
        If AppState.BranchCode.Length > 0 Then
            Tab2.Text = StringTable.GetString(65983)
        End If
        ' This flag decides what the MTGaveta click does. When true, the screen is refreshed. When
        ' false, the drawer opens.
        _stateFlag = False
        ' Or evaluates both sides. For example, BranchCode "" with ReservedText "X" leaves the
        ' flag False, so MTGaveta opens the drawer. A branch code, or no printer text, turns the
        ' tile into a refresh button.
        If AppState.BranchCode.Length > 0 Or AppState.ReservedText.Length = 0 Then
            _stateFlag = True
            MTGaveta.Text = StringTable.GetString(66014)
        End If
        StatusLb.Text = UtilityModule.GetBuildDate()
    End Sub

    ''' <summary>
    ''' The screen is refreshed before the check, so the dialog opens only if ReservedText is still
    ''' non-empty after settings reload.
    ''' </summary>
    Private Sub OnSaveZClick(ByVal sender As Object, ByVal e As EventArgs) Handles MTGuardarZ.Click
        Call RefreshMainScreen()
        If AppState.ReservedText <> "" Then
            Dim oResult As DialogResult = My.Forms.ZReportForm.ShowDialog()
        End If
    End Sub

    Private Sub OnDrawerClick(ByVal sender As Object, ByVal e As EventArgs) Handles MTGaveta.Click
        ' The form is disabled while the refresh runs, so no other click can act on half-loaded
        ' state until RefreshMainScreen returns.
        If _stateFlag Then
            Me.Enabled = False
            Call RefreshMainScreen()
            Me.Enabled = True
        Else
            Call FiscalPrinterCommands.OpenDrawer()
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the Z report and non-fiscal tiles: with no ReservedText loaded, the click does
    ''' nothing.
    ''' </summary>
    Private Sub OnXReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles XReportTile.Click
        If AppState.ReservedText <> "" Then
            Call FiscalPrinterCommands.RunXReport()
        End If
    End Sub

    Private Sub OnZReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles ZReportTile.Click
        If AppState.ReservedText <> "" Then
            Call FiscalPrinterCommands.RunZReport()
        End If
    End Sub

    Private Sub OnNonFiscalClick(ByVal sender As Object, ByVal e As EventArgs) Handles MTNoFiscal.Click
        If AppState.ReservedText <> "" Then
            Call FiscalPrinterCommands.PrintNonFiscalDocument()
        End If
    End Sub

    Private Sub OnZNumberEntered(ByVal sender As Object, ByVal e As EventArgs) Handles ZNumberButton.Click
        Dim iZNumber As Integer
        ' TryParse must succeed before the command is sent. Text "12" prints Z number 12, while
        ' "abc" or empty text sends nothing. "0" parses and is still sent.
        If ZNumberInput.Text <> "" And AppState.ReservedText <> "" AndAlso Integer.TryParse(ZNumberInput.Text, iZNumber) Then
            Call FiscalPrinterCommands.PrintZReportByNumber(iZNumber)
        End If
    End Sub

    Private Sub OnSearchTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbTipoBusqueda.SelectedIndexChanged
        ' All four inputs are hidden first and then one pair is shown. An index of -1 leaves all
        ' of them hidden.
        intDesde.Visible = False
        intHasta.Visible = False
        dtFechaDesde.Visible = False
        dtFechaHasta.Visible = False
        Select Case cbTipoBusqueda.SelectedIndex
            Case 0
                intDesde.Visible = True
                intHasta.Visible = True
            Case 1
                dtFechaDesde.Visible = True
                dtFechaHasta.Visible = True
                ' Each switch to date mode resets both ends to today.
                dtFechaDesde.Value = Now()
                dtFechaHasta.Value = Now()
        End Select
    End Sub

    Private Sub OnSearchClick(ByVal sender As Object, ByVal e As EventArgs) Handles NumberButton.Click
        Select Case cbTipoBusqueda.SelectedIndex
            Case 0
                ' A number range needs both ends non-zero. For example, 5 to 0 prints nothing. The
                ' date branch has no such check.
                If intDesde.Value <> 0 And intHasta.Value <> 0 Then
                    Call FiscalPrinterCommands.PrintZReportRange(cbTipoDoc.SelectedIndex, intDesde.Value, intHasta.Value)
                End If
            Case 1
                Call FiscalPrinterCommands.PrintZReportDateRange(cbTipoDoc.SelectedIndex, dtFechaDesde.Value, dtFechaHasta.Value)
        End Select
    End Sub

    Private Sub OnReportTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbReportesTipo.SelectedIndexChanged
        btLibroExcel.Enabled = True
        cbImpresoraFiscal.Enabled = True
        ' Index 1, the grouped report, disables the printer filter and Excel export. Every other
        ' index re-enables them.
        Select Case cbReportesTipo.SelectedIndex
            Case 1
                cbImpresoraFiscal.Enabled = False
                btLibroExcel.Enabled = False
        End Select
    End Sub

    Private Sub OnGenerateReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles btLibroPantalla.Click
        Select Case cbReportesTipo.SelectedIndex
            ' Index 0 goes to BuildFiscalReport when BranchCode is empty and to the JSON ledger
            ' export when it is set.
            Case 0
                If AppState.BranchCode.Length = 0 Then
                    Call BuildFiscalReport()
                Else
                    Call ExportLibroToDesktop()
                End If
            Case 1
                Call ShowGroupedTransactionsReport()
        End Select
    End Sub

    ''' <summary>
    ''' Both dates are formatted with one string-table pattern and embedded in the filter text.
    ''' sHasta is parsed back with CDate for the retention call, so that pattern must be readable
    ''' under the current culture.
    ''' </summary>
    Private Sub BuildFiscalReport()
        Dim sDesde As String = FechaDesde.Value.ToString(StringTable.GetString(66135))
        Dim sHasta As String = FechaHasta.Value.ToString(StringTable.GetString(66135))
        Dim sModo As String = If(AppState.KeepExistingPaths, StringTable.GetString(65590), StringTable.GetString(65627))
        If ckReteIVA.Checked Then
            Dim res As Object = DataAccess.putRPTFPZRPRetenIVA(FechaDesde.Value, CDate(sHasta))
        End If
        ' The printer clauses in Campos, Operador and Filtro are added only when cbImpresoraFiscal
        ' has text. With empty text each placeholder receives "", so the report covers every
        ' printer.
        Dim oRptfpzrp As New TalteRex.cReporte With {
            .Rtm = sModo,
            .Tipo = CInt(StringTable.GetString(66156)),
            .Salida = StringTable.GetString(66159),
            .Copias = 1,
            .Campos = String.Format(StringTable.GetString(66176), If(cbImpresoraFiscal.Text.Length = 0, "", StringTable.GetString(66205))),
            .Operador = String.Format(StringTable.GetString(66214), If(cbImpresoraFiscal.Text.Length = 0, "", StringTable.GetString(66239))),
            .Filtro = String.Format(StringTable.GetString(66248), If(cbImpresoraFiscal.Text.Length = 0, "", String.Format(StringTable.GetString(66277), cbImpresoraFiscal.Text)), sDesde, sHasta),
            .Dispositivo = StringTable.GetString(66290),
            .SAVersion = AppGlobals._buildNumber
        }

        Dim iResult As Integer = SharedResources.Connection.ReportBuilder(oRptfpzrp)
    End Sub

    Private Sub ExportLibroToDesktop()
        Dim sdtFrom As String = FechaDesde.Value.ToString(StringTable.GetString(28661))
        ' The separator string is stripped from TaxId before the name is joined as TaxId,
        ' separator, BranchCode, separator, formatted start date, extension. This keeps the tax id
        ' from adding extra separators.
        Dim sFileName As String = Replace(AppState.TaxId, StringTable.GetString(66303), "") & StringTable.GetString(66303) & AppState.BranchCode & StringTable.GetString(66303) & FechaDesde.Value.ToString(StringTable.GetString(66306)) & StringTable.GetString(451)
        Dim sDestop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringTable.GetString(419) & sFileName
        Dim oBuscar As New cBuscar
        oBuscar.FechaDesde = FechaDesde.Value
        ' Only the start date is set on the search object, so the ledger query is driven by
        ' FechaDesde alone.
        Dim dtTSerie As DataTable = DataAccess.getLibroG(oBuscar)
        ' When no rows come back, a message is shown and no file is written.
        If dtTSerie.Rows.Count > 0 Then
            Call Database.SaveTableAsJson(StringTable.GetString(66317), sDestop, dtTSerie.Copy)
            Dim oMsg As MsgBoxResult = MsgBox(String.Format(StringTable.GetString(66328), FechaDesde.Value, StringTable.GetString(3196), sFileName), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        Else
            Dim oMsg As MsgBoxResult = MsgBox(StringTable.GetString(66437), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        End If
    End Sub

    Private Sub ShowGroupedTransactionsReport()

        Dim oBuscar As New cBuscar With {
            .FechaDesde = FechaDesde.Value,
            .FechaHasta = FechaHasta.Value
        }
        ' Raw rows are fetched for the date range, grouped by TransactionGrouping, saved back
        ' through DataAccess, and only then is the named report run, so the report reads the
        ' stored grouped rows.
        Dim oTransaccioneslibro As List(Of cTransacionesLibrosAgrupadas) = DataAccess.getTransacionesLibrosparaAgrupar(oBuscar)
        If oTransaccioneslibro.Count > 0 Then
            Dim oTxGuardar As List(Of cTransacionesLibrosAgrupadas) = TransactionGrouping.putTransaccionesLibroAgrupar(oTransaccioneslibro)
            Dim iTsagru As Integer = CInt(DataAccess.putTransacionesLibrosAgrupadas(oTxGuardar))
            Call SharedResources.Connection.ReportBuilder(StringTable.GetString(65686), AppGlobals._buildNumber)
        Else
            Dim oMsg As MsgBoxResult = MsgBox(StringTable.GetString(66437), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        End If
    End Sub

    Private Sub OnExportExcelClick(ByVal sender As Object, ByVal e As EventArgs) Handles btLibroExcel.Click
        Dim oBuscar As New cBuscar With {
            .FechaDesde = FechaDesde.Value,
            .FechaHasta = FechaHasta.Value,
            .sSerial = cbImpresoraFiscal.Text
        }
        Using Workbook As New XLWorkbook
        ' The file goes to the desktop with the formatted start date in its name. The sheet is
        ' built straight from the query's DataTable.
        Dim sPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringTable.GetString(66512) & TextHelpers.FormatDateOne(oBuscar.FechaDesde) & StringTable.GetString(66537)
        Dim dtToExcel As DataTable = DataAccess.getLibroXLS(oBuscar)
        Dim ws As IXLWorksheet = Workbook.Worksheets.Add(dtToExcel)
        ' Only the save is guarded. A failing query or sheet build is not caught here. Using
        ' disposes the workbook whether the save succeeds or fails.
        Try
            Workbook.SaveAs(sPath)
            Dim oMsg As MsgBoxResult = MsgBox(StringTable.GetString(66548), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        Catch ex As Exception
            Dim oMsg As MsgBoxResult = MsgBox(StringTable.GetString(66615), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        End Try
        End Using
    End Sub

    Private Sub ConfigureLayoutForTab(ByVal sender As Object, ByVal e As EventArgs) Handles TabPpal.SelectedIndexChanged
        ' Every control is first reset to its default, so branch-mode or locked-date settings from
        ' an earlier tab never carry over.
        lbVeriZ.Visible = False
        cbImpresoraFiscal.Enabled = True
        FechaDesde.Enabled = True
        FechaHasta.Enabled = True
        btLibroPantalla.Enabled = True
        btLibroExcel.Enabled = True
        PrinterLabel.Visible = True
        cbImpresoraFiscal.Visible = True
        cbImpresoraFiscal.SelectedIndex = -1
        lbDesde.Text = StringTable.GetString(63768)
        FechaDesde.CustomFormat = StringTable.GetString(229)
        FechaHasta.CustomFormat = StringTable.GetString(229)
        lbHasta.Visible = True
        FechaHasta.Visible = True
        btLibroExcel.Visible = True
        btLibroPantalla.Text = StringTable.GetString(63648)
        Select Case TabPpal.SelectedIndex
            Case 2
                ' The range covers the current month. On 15 March it runs from 1 March to 1 April
                ' minus one day, which is 31 March.
                FechaDesde.Value = New DateTime(Now.Year, Now.Month, 1)
                FechaHasta.Value = New Date(Now.Year, Now.Month, 1).AddMonths(1).AddDays(-1)
                FechaA.Value = Now()
                Dim dtSerial As DataTable = DataAccess.getSerial()
                If dtSerial.Rows.Count > 0 Then
                    cbImpresoraFiscal.ValueMember = StringTable.GetString(66694)
                    cbImpresoraFiscal.DisplayMember = StringTable.GetString(66694)
                    cbImpresoraFiscal.DataSource = dtSerial
                    ' Resetting to -1 after binding leaves no printer selected, so the report
                    ' filter starts empty.
                    cbImpresoraFiscal.SelectedIndex = -1
                Else
                    lbVeriZ.Text = StringTable.GetString(63420)
                    lbVeriZ.Visible = True
                End If

                Dim dtFechas As DataTable = DataAccess.getTranDemo()
                ' A returned row fixes and locks the date range to its first two columns. Its
                ' message replaces the no-serial warning set just above.
                If dtFechas.Rows.Count > 0 Then
                    lbVeriZ.Text = StringTable.GetString(66701)
                    lbVeriZ.Visible = True
                    FechaDesde.Enabled = False
                    FechaHasta.Enabled = False
                    FechaDesde.Value = CDate(dtFechas.Rows(0).Item(0))
                    FechaHasta.Value = CDate(dtFechas.Rows(0).Item(1))
                End If
            Case 6
                Call RefreshTaxLabels()
        End Select

        ' Runs after the tab switch for every tab. Branch mode hides the printer filter, end date
        ' and Excel export, and uses a single start-date picker with its own format.
        If AppState.BranchCode.Length > 0 Then
            PrinterLabel.Visible = False
            cbImpresoraFiscal.Visible = False
            lbDesde.Text = StringTable.GetString(66802)
            FechaDesde.CustomFormat = StringTable.GetString(66817)
            lbHasta.Visible = False
            FechaHasta.Visible = False
            btLibroExcel.Visible = False
            btLibroPantalla.Text = StringTable.GetString(66832)
        End If
    End Sub

    Private Sub SetWideLayout(ByVal wide As Boolean)
        ' Widths 877 and 565 pair with showing or hiding the five extra controls.
        Me.Width = If(wide, 877, 565)
        TxLeer.Visible = wide
        BTGuardarZ.Visible = wide
        BTZSaver.Visible = wide
        btBorrar.Visible = wide
        btReset.Visible = wide
    End Sub

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As EventArgs) Handles btBorrar.Click
        ' Runs one command text from the string table with False as the second argument. The
        ' returned count is not checked.
        Dim iResult As Integer = Database.ExecuteCommand(StringTable.GetString(66847), False)
    End Sub

    Private Sub OnStatusDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Status.DoubleClick
        UtilityModule.StartApplication()
    End Sub

    ''' <summary>
    ''' Key presses on the form reach this handler but trigger no action.
    ''' </summary>
    Private Sub OnSearchKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
    End Sub

End Class
End Namespace
