' Shows transaction records from a date range in a header grid and, for the selected row, fills an
' item grid and labels with its ERP totals and provider response. Records are cCydeTra objects
' held in listCab. The grids bind to projections of them, and each header projection carries V so
' that a selected row can be matched back to its record. Selecting a row swaps the data sources of
' the four BindingSources, and the labels follow. Audit logs are written through
' JSON.subCrearAuditoriaJson and can be opened from the error log folder.
Imports App
Imports DevComponents.DotNetBar
Imports CydeTra
Public Class FrmIFTrans
    Private ReadOnly bsHTrans As New BindingSource
    Private ReadOnly bsDTrans As New BindingSource
    Private ReadOnly bsTransERP As New BindingSource
    Private ReadOnly bsRespProv As New BindingSource
    ''' <summary>
    ''' Holds the records behind the header grid; every selection lookup searches this list, so it
    ''' must be replaced together with bsHTrans.DataSource.
    ''' </summary>
    Private listCab As New List(Of cCydeTra)
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both pickers start at the current moment, so the first query covers only today.
        dtDesde.Value = Now()
        dtHasta.Value = Now()
        ' Runs the sync before any list is shown; the header grid itself stays empty until btVer
        ' is clicked.
        ADHibrid.syncTotalApp_IFTrans()
        listCab = New List(Of cCydeTra)
        ' Binding an empty projection lets the column helpers lay out the grids before any rows
        ' exist.
        bsHTrans.DataSource = getCabecera(listCab)
        GridHelpers.BindAltColumns(dgvIFTransH, bsHTrans)
        bsDTrans.DataSource = getDetalle(New List(Of cItemTrans))
        GridHelpers.BindDefaultColumns(dgvIFTransD, bsDTrans)

        ' Empty instances give the labels valid members to bind to before a row is selected.
        bsTransERP.DataSource = New cTransERP()
        bsRespProv.DataSource = New cRespProv()
        ' Adding a second binding to the same Text property throws, so the bindings are only added
        ' when none exist yet. Each label binds the member of cTransERP / cRespProv its name gives.
        If lbMonto.DataBindings.Count = 0 Then
            With lbMonto.DataBindings.Add("Text", bsTransERP, "MtoTotal")
                .FormattingEnabled = True
                .FormatString = GridHelpers.NumberFormat
            End With
            With lbDescuento.DataBindings.Add("Text", bsTransERP, "Descuentos")
                .FormattingEnabled = True
                .FormatString = GridHelpers.NumberFormat
            End With
            With lbExento.DataBindings.Add("Text", bsTransERP, "TExento")
                .FormattingEnabled = True
                .FormatString = GridHelpers.NumberFormat
            End With
            With lbBaseImpo.DataBindings.Add("Text", bsTransERP, "TGravable")
                .FormattingEnabled = True
                .FormatString = GridHelpers.NumberFormat
            End With
            With lbImpuesto.DataBindings.Add("Text", bsTransERP, "MontoImp")
                .FormattingEnabled = True
                .FormatString = GridHelpers.NumberFormat
            End With
            With lbTotal.DataBindings.Add("Text", bsTransERP, "MtoTotal")
                .FormattingEnabled = True
                .FormatString = GridHelpers.NumberFormat
            End With
            lbNumero.DataBindings.Add("Text", bsRespProv, "Numero")
            lbNumeroZ.DataBindings.Add("Text", bsRespProv, "NumeroZ")
            With lbHaciendaFecha.DataBindings.Add("Text", bsRespProv, "HaciendaFecha")
                .FormattingEnabled = True
                .FormatString = "dd/MM/yyyy hh:mm tt"
            End With
            ' Stays hidden until a header row is selected, which sets it visible again.
            lbHaciendaFecha.Visible = False
            lbHaciendaRespuesta.DataBindings.Add("Text", bsRespProv, "HaciendaRespuesta")
            lbWSRespuesta.DataBindings.Add("Text", bsRespProv, "WSRespuesta")
        End If
    End Sub
    Private Sub btVer_Click(sender As Object, e As EventArgs) Handles btVer.Click
        ' Replaces listCab first, so later lookups by V search the same records the grid now
        ' shows.
        listCab = ADIFTrans.getTotalApp_IFTrans(dtDesde.Value, dtHasta.Value)
        bsHTrans.DataSource = getCabecera(listCab)
    End Sub

    Private Sub dgvIFTransH_SelectionChanged(sender As Object, e As EventArgs) Handles dgvIFTransH.SelectionChanged
        If dgvIFTransH.SelectedRows.Count > 0 Then
            Dim selectedItem = dgvIFTransH.SelectedRows(0).DataBoundItem
            ' DataBoundItem is an anonymous projection, so V is read late-bound and compared with
            ' each record's oTransERP.V.
            Dim vcGarnoVio = listCab.Where(Function(reg) reg.oTransERP.V = selectedItem.V).ToList()
            Dim lItems = vcGarnoVio.FirstOrDefault().oTransERP.lItemsTrans
            bsDTrans.DataSource = getDetalle(lItems)
            ' Swapping the sources rebinds every label at once to the selected record's totals and
            ' response.
            bsTransERP.DataSource = vcGarnoVio.FirstOrDefault().oTransERP
            bsRespProv.DataSource = vcGarnoVio.FirstOrDefault().oRespProv
            lbHaciendaFecha.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the web service response to the clipboard; clipboard errors are ignored.
    ''' </summary>
    Private Sub lbWSRespuesta_DoubleClick(sender As Object, e As EventArgs) Handles lbWSRespuesta.DoubleClick
        Try
            Clipboard.Clear()
            Clipboard.SetText(lbWSRespuesta.Text)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A double-click writes an audit log unless the first cell of the current row is missing or
    ''' holds a non-null empty string, in which case the selection is cleared. For example, a cell
    ''' holding Nothing still leads to subRetornoFiscal.
    ''' </summary>
    Private Sub dgvIFTransH_DoubleClick(sender As Object, e As EventArgs) Handles dgvIFTransH.DoubleClick
        Try
            If dgvIFTransH.CurrentRow IsNot Nothing Then
                If dgvIFTransH.Item(0, dgvIFTransH.CurrentRow.Index) IsNot Nothing Then
                    If dgvIFTransH.Item(0, dgvIFTransH.CurrentRow.Index).Value IsNot Nothing AndAlso dgvIFTransH.Item(0, dgvIFTransH.CurrentRow.Index).Value.ToString = "" Then
                        dgvIFTransH.ClearSelection()
                    Else
                        subRetornoFiscal()
                    End If
                Else
                    dgvIFTransH.ClearSelection()
                End If
            Else
                dgvIFTransH.ClearSelection()
            End If
        Catch ex As Exception
            ' Any exception also clears the selection and is printed only to the debug output.
            dgvIFTransH.ClearSelection()
            Debug.Print($"Exception in _DoubleClick(OK Tomas): {ex.Message}")

        End Try

    End Sub
    Private Sub btOpenAuditoria_Click(sender As Object, e As EventArgs) Handles btOpenAuditoria.Click
        ' Explorer opens the log folder only when it holds at least one file; otherwise a toast
        ' shows for 4000 ms.
        If IO.Directory.GetFiles(FiscalGlobals.ErrorLogPath).Length > 0 Then
            Shell($"explorer.exe ""{FiscalGlobals.ErrorLogPath}""", AppWinStyle.NormalFocus, False, -1)
        Else
            Dim frmT = ToastNotification.Show(Me, "There are no logs available yet.", 4000, eToastPosition.BottomCenter)
        End If
    End Sub


    Private Sub btGetAuditoria_Click(sender As Object, e As EventArgs) Handles btGetAuditoria.Click
        subRetornoFiscal()
    End Sub
    ''' <summary>
    ''' Finds the record for the selected row by V, as the selection handler does, and passes it to
    ''' the audit JSON writer.
    ''' </summary>
    Private Sub subRetornoFiscal()
        If dgvIFTransH.SelectedRows.Count > 0 Then
            Dim selectedItem = dgvIFTransH.SelectedRows(0).DataBoundItem
            Dim vcGarnoVio = listCab.Where(Function(reg) reg.oTransERP.V = selectedItem.V).FirstOrDefault()
            JSON.subCrearAuditoriaJson(vcGarnoVio)
            Dim frmT = ToastNotification.Show(Me, "Log created successfully.", 4000, eToastPosition.BottomCenter)
        End If
    End Sub

    ''' <summary>
    ''' Returns an anonymous-type list: the String.Empty column gives the grid a blank column, and V
    ''' is kept for matching rows back to listCab.
    ''' </summary>
    Private Function getCabecera(lhtransH As List(Of cCydeTra)) As Object
        Return (From htrans In lhtransH
                Select htrans.oTransERP.FechaE,
                       htrans.oTransERP.TipoDesc,
                       htrans.oTransERP.NumeroD,
                       htrans.oTransERP.ID3,
                       htrans.oTransERP.Descrip,
                       htrans.oTransERP.MtoTotal,
                       String.Empty,
                       htrans.oTransERP.V).ToList()
    End Function

    ''' <summary>
    ''' Projects items into grid rows in the same way, with a trailing blank column.
    ''' </summary>
    Private Function getDetalle(ldtrans As List(Of cItemTrans)) As Object
        Return (From item In ldtrans
                Select item.CodItem,
                       item.DescripCompleta,
                       item.Cantidad,
                       item.Precio,
                       item.MontoImp,
                       item.TotalItem,
                       String.Empty).ToList()
    End Function

End Class
