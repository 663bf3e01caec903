Imports DevComponents
Imports App
Imports TalteRex
Imports CydeTra

Public Class FrmConf

#Region "Eventos"

    Private Sub FrmConf_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Me.Icon = Resources2.Icon
        ' The withholding clients entry stays hidden unless the stored configuration enables it.
        SideNavClientesRet.Visible = ConfigStore.LoadConfig().ClietesReten

        CType(My.Forms.FrmLogin, Form).Close()

        CargaForm(SideNavPanelConfiguracion, My.Forms.FrmPanelConfiguracion)

    End Sub

    Private Sub SideNav1_SelectedItemChanged(sender As Object, e As EventArgs) Handles SideNav1.SelectedItemChanged
        Debug.Print(SideNav1.SelectedItem.Name)
        ' Matches designer item names; the Configuracion panel is filled once in Load, not here.
        Select Case SideNav1.SelectedItem.Name
            Case "SideNavActualizacion"
                CType(My.Forms.FrmPanelActualizacion, Form).Close()
                CargaForm(SideNavPanelActualizacion, My.Forms.FrmPanelActualizacion)
            Case "SideNavMetodosPagos"
                CType(My.Forms.FrmPanelMetodosPagos, Form).Close()
                CargaForm(SideNavPanelMetodosPago, My.Forms.FrmPanelMetodosPagos)
            Case "SideNavClientesRet"
                CType(My.Forms.FrmPanelClientesTipoReten, Form).Close()
                CargaForm(SideNavPanelClientesRet, My.Forms.FrmPanelClientesTipoReten)
        End Select


    End Sub

    Private Sub SideNavConfiguracion_Click(sender As Object, e As EventArgs) Handles SideNavConfiguracion.Click
    End Sub

#End Region


#Region "Metodos"
    Private Sub CargaForm(ByRef Panel2 As DotNetBar.Controls.SideNavPanel,
                          ByVal Formulario As Form)   'Elemento del IU que acogera al formulario
        Try
            Panel2.Controls.Clear()  'Borramos el control actual
            ' TopLevel must be False before the Add below, or WinForms rejects adding a top-level
            ' form to a panel.
            Formulario.TopLevel = False  'Asignamos que sera un formulario hijo
            ' At the panel's corner, as .NET places a child form (Mono would still centre it on the screen).
            Formulario.StartPosition = FormStartPosition.Manual
            Panel2.Controls.Add(Formulario)  'Agregamos el nuevo formulario al PAnel
            Formulario.Show()         'Arrancamos
        Catch ex As Exception
            ' Errors are only logged; the panel was already cleared, so it stays empty.
            SharedServices.TextLogger.TXTLogJson(String.Format("Error : {0} {1}", ex.Message, ex.StackTrace))
        End Try

    End Sub


#End Region


End Class
