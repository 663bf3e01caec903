<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmColClientesRetenciones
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
        Me.btActualizar = New DevComponents.DotNetBar.ButtonX()
        Me.dgvClientesReten = New System.Windows.Forms.DataGridView()
        Me.lbDescripClie = New DevComponents.DotNetBar.LabelX()
        CType(Me.dgvClientesReten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btActualizar
        '
        Me.btActualizar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btActualizar.Location = New System.Drawing.Point(489, 468)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.Size = New System.Drawing.Size(144, 36)
        Me.btActualizar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btActualizar.TabIndex = 132
        Me.btActualizar.Text = "Actualizar"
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
        Me.dgvClientesReten.Location = New System.Drawing.Point(3, 37)
        Me.dgvClientesReten.MultiSelect = False
        Me.dgvClientesReten.Name = "dgvClientesReten"
        Me.dgvClientesReten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvClientesReten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClientesReten.Size = New System.Drawing.Size(480, 467)
        Me.dgvClientesReten.TabIndex = 131
        '
        'lbDescripClie
        '
        Me.lbDescripClie.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbDescripClie.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDescripClie.Font = New System.Drawing.Font("Open Sans", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescripClie.ForeColor = System.Drawing.Color.Black
        Me.lbDescripClie.Location = New System.Drawing.Point(3, 8)
        Me.lbDescripClie.Name = "lbDescripClie"
        Me.lbDescripClie.Size = New System.Drawing.Size(346, 23)
        Me.lbDescripClie.TabIndex = 133
        Me.lbDescripClie.Text = "Cliente"
        '
        'FrmColClientesRetenciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 516)
        Me.Controls.Add(Me.lbDescripClie)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.dgvClientesReten)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmColClientesRetenciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Retenciones"
        CType(Me.dgvClientesReten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btActualizar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents dgvClientesReten As System.Windows.Forms.DataGridView
    Friend WithEvents lbDescripClie As DevComponents.DotNetBar.LabelX
End Class
