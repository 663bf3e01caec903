<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConf
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.clientReportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.SideNav1 = New DevComponents.DotNetBar.Controls.SideNav()
        Me.SideNavPanelConfiguracion = New DevComponents.DotNetBar.Controls.SideNavPanel()
        Me.SideNavPanelClientesRet = New DevComponents.DotNetBar.Controls.SideNavPanel()
        Me.SideNavPanelActualizacion = New DevComponents.DotNetBar.Controls.SideNavPanel()
        Me.SideNavPanelMetodosPago = New DevComponents.DotNetBar.Controls.SideNavPanel()
        Me.Separator2 = New DevComponents.DotNetBar.Separator()
        Me.SideNavConfiguracion = New DevComponents.DotNetBar.Controls.SideNavItem()
        Me.SideNavActualizacion = New DevComponents.DotNetBar.Controls.SideNavItem()
        Me.SideNavMetodosPagos = New DevComponents.DotNetBar.Controls.SideNavItem()
        Me.SideNavClientesRet = New DevComponents.DotNetBar.Controls.SideNavItem()
        Me.SideNav1.SuspendLayout()
        Me.SuspendLayout()
        '
        'clientReportButton
        '
        Me.clientReportButton.Name = "clientReportButton"
        Me.clientReportButton.Text = "ClientReport"
        Me.clientReportButton.Tooltip = "Click event handler"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ClientReport"
        Me.ButtonItem1.Tooltip = "Click event handler"
        '
        'SideNav1
        '
        Me.SideNav1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SideNav1.Controls.Add(Me.SideNavPanelConfiguracion)
        Me.SideNav1.Controls.Add(Me.SideNavPanelClientesRet)
        Me.SideNav1.Controls.Add(Me.SideNavPanelActualizacion)
        Me.SideNav1.Controls.Add(Me.SideNavPanelMetodosPago)
        '
        '
        '
        Me.SideNav1.EnableClose = False
        '
        '
        '
        Me.SideNav1.EnableMaximize = False
        '
        '
        '
        Me.SideNav1.EnableSplitter = False
        Me.SideNav1.IsMenuExpanded = False
        Me.SideNav1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Separator2, Me.SideNavConfiguracion, Me.SideNavActualizacion, Me.SideNavMetodosPagos, Me.SideNavClientesRet})
        Me.SideNav1.Location = New System.Drawing.Point(-4, 0)
        Me.SideNav1.Name = "SideNav1"
        Me.SideNav1.Padding = New System.Windows.Forms.Padding(1)
        Me.SideNav1.Size = New System.Drawing.Size(854, 651)
        Me.SideNav1.TabIndex = 95
        Me.SideNav1.Text = "SideNav1"
        '
        'SideNavPanelConfiguracion
        '
        Me.SideNavPanelConfiguracion.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.SideNavPanelConfiguracion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideNavPanelConfiguracion.ForeColor = System.Drawing.Color.Black
        Me.SideNavPanelConfiguracion.Location = New System.Drawing.Point(47, 31)
        Me.SideNavPanelConfiguracion.Name = "SideNavPanelConfiguracion"
        Me.SideNavPanelConfiguracion.Size = New System.Drawing.Size(806, 619)
        Me.SideNavPanelConfiguracion.TabIndex = 32
        '
        'SideNavPanelClientesRet
        '
        Me.SideNavPanelClientesRet.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.SideNavPanelClientesRet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideNavPanelClientesRet.ForeColor = System.Drawing.Color.Black
        Me.SideNavPanelClientesRet.Location = New System.Drawing.Point(47, 31)
        Me.SideNavPanelClientesRet.Name = "SideNavPanelClientesRet"
        Me.SideNavPanelClientesRet.Size = New System.Drawing.Size(806, 544)
        Me.SideNavPanelClientesRet.TabIndex = 48
        Me.SideNavPanelClientesRet.Visible = False
        '
        'SideNavPanelActualizacion
        '
        Me.SideNavPanelActualizacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideNavPanelActualizacion.Location = New System.Drawing.Point(47, 31)
        Me.SideNavPanelActualizacion.Name = "SideNavPanelActualizacion"
        Me.SideNavPanelActualizacion.Size = New System.Drawing.Size(806, 544)
        Me.SideNavPanelActualizacion.TabIndex = 40
        Me.SideNavPanelActualizacion.Visible = False
        '
        'SideNavPanelMetodosPago
        '
        Me.SideNavPanelMetodosPago.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideNavPanelMetodosPago.Location = New System.Drawing.Point(147, 31)
        Me.SideNavPanelMetodosPago.Name = "SideNavPanelMetodosPago"
        Me.SideNavPanelMetodosPago.Size = New System.Drawing.Size(707, 508)
        Me.SideNavPanelMetodosPago.TabIndex = 44
        Me.SideNavPanelMetodosPago.Visible = False
        '
        'Separator2
        '
        Me.Separator2.FixedSize = New System.Drawing.Size(3, 1)
        Me.Separator2.Name = "Separator2"
        Me.Separator2.Padding.Bottom = 2
        Me.Separator2.Padding.Left = 6
        Me.Separator2.Padding.Right = 6
        Me.Separator2.Padding.Top = 2
        Me.Separator2.SeparatorOrientation = DevComponents.DotNetBar.eDesignMarkerOrientation.Vertical
        '
        'SideNavConfiguracion
        '
        Me.SideNavConfiguracion.Checked = True
        Me.SideNavConfiguracion.Name = "SideNavConfiguracion"
        Me.SideNavConfiguracion.Panel = Me.SideNavPanelConfiguracion
        Me.SideNavConfiguracion.Symbol = ""
        Me.SideNavConfiguracion.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.SideNavConfiguracion.Text = "Configuracion"
        '
        'SideNavActualizacion
        '
        Me.SideNavActualizacion.Name = "SideNavActualizacion"
        Me.SideNavActualizacion.Panel = Me.SideNavPanelActualizacion
        Me.SideNavActualizacion.Symbol = ""
        Me.SideNavActualizacion.Text = "Actualizacion"
        '
        'SideNavMetodosPagos
        '
        Me.SideNavMetodosPagos.Name = "SideNavMetodosPagos"
        Me.SideNavMetodosPagos.Panel = Me.SideNavPanelMetodosPago
        Me.SideNavMetodosPagos.Symbol = ""
        Me.SideNavMetodosPagos.Text = "Metodos de Pago"
        '
        'SideNavClientesRet
        '
        Me.SideNavClientesRet.Name = "SideNavClientesRet"
        Me.SideNavClientesRet.Panel = Me.SideNavPanelClientesRet
        Me.SideNavClientesRet.Symbol = ""
        Me.SideNavClientesRet.Text = "Clientes (Ret)"
        '
        'FrmConf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(846, 651)
        Me.Controls.Add(Me.SideNav1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Franklin Gothic Book", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración"
        Me.SideNav1.ResumeLayout(False)
        Me.SideNav1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents clientReportButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SideNav1 As DevComponents.DotNetBar.Controls.SideNav
    Friend WithEvents Separator2 As DevComponents.DotNetBar.Separator
    Friend WithEvents SideNavPanelConfiguracion As DevComponents.DotNetBar.Controls.SideNavPanel
    Private WithEvents SideNavConfiguracion As DevComponents.DotNetBar.Controls.SideNavItem
    Friend WithEvents SideNavPanelActualizacion As DevComponents.DotNetBar.Controls.SideNavPanel
    Friend WithEvents SideNavPanelMetodosPago As DevComponents.DotNetBar.Controls.SideNavPanel
    Private WithEvents SideNavActualizacion As DevComponents.DotNetBar.Controls.SideNavItem
    Private WithEvents SideNavMetodosPagos As DevComponents.DotNetBar.Controls.SideNavItem
    Friend WithEvents SideNavPanelClientesRet As DevComponents.DotNetBar.Controls.SideNavPanel
    Friend WithEvents SideNavClientesRet As DevComponents.DotNetBar.Controls.SideNavItem
End Class
