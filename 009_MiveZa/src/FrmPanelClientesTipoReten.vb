' Lets the user pick a client type, shows that type's clients with their retention data in a grid,
' and saves the edited list back. A single BindingSource links everything: loading binds the grid
' to it, each combo selection swaps in the list for the chosen type, and the update button sends
' that same list back with the selected type.
Imports DevComponents.DotNetBar

Public Class FrmPanelClientesTipoReten

    Dim dsCpteTipoReten As New BindingSource

    Private Sub FrmPanelClientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        With cbClientesTipos
            .ValueMember = "i"
            .DisplayMember = "s"
            .DataSource = FiscalCatalog.getLClientesTipo()

        End With

        Dim dtAux As New List(Of cClientesReten)

        ' Sets the empty list only when nothing is bound yet, so a list loaded by the selection
        ' handler while the combo was being bound is kept.
        If dsCpteTipoReten.DataSource Is Nothing Then dsCpteTipoReten.DataSource = dtAux

        dgvClientesReten.DataSource = dsCpteTipoReten
    End Sub

    Private Sub cbClientesTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbClientesTipos.SelectedIndexChanged
        Dim clienteTipo As Integer = CInt(cbClientesTipos.SelectedValue)
        ' A negative type loads nothing, so the grid keeps the previous list.
        If clienteTipo >= 0 Then

            Dim LClientes As List(Of cClientesReten) = SpoolerQueries.getClientesTipoReten(clienteTipo)

            dsCpteTipoReten.DataSource = LClientes

        End If

    End Sub

    Private Sub btActualizar_Click(sender As Object, e As EventArgs) Handles btActualizar.Click
        Dim clienteTipo As Integer = CInt(cbClientesTipos.SelectedValue)
        ' Grid edits change the objects in this list, so the list read back here holds the user's
        ' changes.
        Dim LClientes As List(Of cClientesReten) = CType(dsCpteTipoReten.DataSource, List(Of cClientesReten))

        Dim res As Integer = CInt(SpoolerQueries.putClientesTipoReten(clienteTipo, LClientes))

        ' A negative result means the update failed, and an error toast says so.
        If res >= 0 Then
            Dim msg As String = "Cliente Actualizado"
            ToastNotification.Show(Me,
                        msg, 4000, eToastPosition.BottomCenter)
        Else
            ToastNotification.Show(Me, "Error: los datos no pudieron ser guardados.", 4000, eToastPosition.BottomCenter)
        End If

    End Sub
End Class
