<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPanelClientesTipoReten
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbClientesTipos = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.dgvClientesReten = New System.Windows.Forms.DataGridView()
        Me.btActualizar = New DevComponents.DotNetBar.ButtonX()
        CType(Me.dgvClientesReten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbClientesTipos
        '
        Me.cbClientesTipos.DisplayMember = "Text"
        Me.cbClientesTipos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbClientesTipos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbClientesTipos.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbClientesTipos.ForeColor = System.Drawing.Color.Black
        Me.cbClientesTipos.FormattingEnabled = True
        Me.cbClientesTipos.ItemHeight = 17
        Me.cbClientesTipos.Location = New System.Drawing.Point(118, 12)
        Me.cbClientesTipos.Name = "cbClientesTipos"
        Me.cbClientesTipos.Size = New System.Drawing.Size(170, 23)
        Me.cbClientesTipos.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbClientesTipos.TabIndex = 104
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(100, 23)
        Me.LabelX5.TabIndex = 110
        Me.LabelX5.Text = "Clientes Tipos:"
        '
        'dgvClientesReten
        '
        Me.dgvClientesReten.AllowUserToAddRows = False
        Me.dgvClientesReten.AllowUserToDeleteRows = False
        Me.dgvClientesReten.AllowUserToOrderColumns = True
        Me.dgvClientesReten.AllowUserToResizeColumns = False
        Me.dgvClientesReten.AllowUserToResizeRows = False
        Me.dgvClientesReten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvClientesReten.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvClientesReten.BackgroundColor = System.Drawing.Color.White
        Me.dgvClientesReten.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvClientesReten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvClientesReten.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvClientesReten.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgvClientesReten.Location = New System.Drawing.Point(12, 41)
        Me.dgvClientesReten.MultiSelect = False
        Me.dgvClientesReten.Name = "dgvClientesReten"
        Me.dgvClientesReten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvClientesReten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClientesReten.Size = New System.Drawing.Size(480, 531)
        Me.dgvClientesReten.TabIndex = 129
        '
        'btActualizar
        '
        Me.btActualizar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.ColorTable = DevComponents.DotNetBar.eButtonColor.Orange
        Me.btActualizar.Location = New System.Drawing.Point(646, 536)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.Size = New System.Drawing.Size(144, 36)
        Me.btActualizar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btActualizar.TabIndex = 130
        Me.btActualizar.Text = "Actualizar"
        '
        'FrmPanelClientesTipoReten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 584)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.dgvClientesReten)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.cbClientesTipos)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPanelClientesTipoReten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asignación Clientes Tipos Retención"
        CType(Me.dgvClientesReten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btActualizar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbClientesTipos As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dgvClientesReten As System.Windows.Forms.DataGridView
End Class
