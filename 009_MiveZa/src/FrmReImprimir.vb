' Reprints a single document: the user picks a document type and a number, and the click handler
' passes the selected index and that number to the printer dispatcher.
Imports CydeTra

Public Class FrmReImprimir

#Region "DECLARACION DE VARIABLES"

    Public oaConfig As New cConfig

#End Region

#Region "LOAD FORM"
    Private Sub FrmReImprimir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With cbTipoDoc
            .Items.Clear()
            ' Insertion order sets the index sent on click: 0 invoice, 1 credit note, 2 debit
            ' note.
            Dim intFactura As Integer = .Items.Add("Factura")
            Dim intNotaCredito As Integer = .Items.Add("Nota de Credito")
            Dim intNotaDebito As Integer = .Items.Add("Nota de Debito")
        End With
        cbTipoDoc.SelectedIndex = 0
    End Sub
#End Region

#Region "METODOS"

    Private Sub btANro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btANro.Click
        ' A number of zero prints nothing.
        If intDesde.Value <> 0 Then
            App.PrinterDispatcher.PrintTransaction(oaConfig, cbTipoDoc.SelectedIndex, intDesde.Value, intDesde.Value)
        End If
    End Sub

#End Region

End Class
