' Shows a client's retention rows in a grid and saves them back. Load fills the BindingSource from
' SpoolerQueries using the client's code, and the Update button sends that same list back for the
' same code.
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports CydeTra
Public Class FrmColClientesRetenciones

#Region "++++++++++++++++++ Atributos y Propiedades +++++++++++++++++++++++++++++++++++++++++++++++++++++"
    ''' <summary>
    ''' Must be set before the form is shown, because Load reads its Descrip and CodClie.
    ''' </summary>
    Public oSaclieCol As cClient
    Dim bs As BindingSource = New BindingSource
#End Region

#Region "+++++++++++++++++++++++++++++++ Eventos +++++++++++++++++++++++++++++++++++++++++++++++++++++++"
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = App.Resources2.Icon
        Me.lbDescripClie.Text = Me.oSaclieCol.Descrip

        Me.bs.DataSource = SpoolerQueries.getClientesRetenciones(Me.oSaclieCol.CodClie)
        App.GridHelpers.BindLateBoundGrid(Me.dgvClientesReten, bs)
    End Sub

    Private Sub btActualizar_Click(sender As Object, e As EventArgs) Handles btActualizar.Click
        ' This cast needs Load to have bound a List(Of cClientesReten); any other source type
        ' throws InvalidCastException here.
        Dim oListmp As List(Of cClientesReten) = CType(Me.bs.DataSource, List(Of cClientesReten))
        Dim errorInt As Integer = CInt(SpoolerQueries.putClientesRetenciones(Me.oSaclieCol.CodClie, oListmp))

        ' A negative result shows an error message to the user.
        If errorInt >= 0 Then
            Dim obj = ToastNotification.Show(Me, "Lo datos fueron guardados satisfactoriamente.", 4000, eToastPosition.BottomCenter)
        Else
            Dim objErr = ToastNotification.Show(Me, "Error: los datos no pudieron ser guardados.", 4000, eToastPosition.BottomCenter)
        End If
    End Sub
#End Region

End Class
