<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTransPendientes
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
		Me.components = New System.ComponentModel.Container()
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.dgBus = New System.Windows.Forms.DataGridView()
		Me.btnSalir = New DevComponents.DotNetBar.ButtonX()
		Me.btnTodos = New DevComponents.DotNetBar.ButtonX()
		Me.bgw = New System.ComponentModel.BackgroundWorker()
		Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
		Me.lbStatus = New DevComponents.DotNetBar.LabelItem()
		Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
		Me.btActualizarClientes = New DevComponents.DotNetBar.ButtonX()
		Me.lbRespuestaError = New DevComponents.DotNetBar.LabelX()
		Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btAuditoria = New DevComponents.DotNetBar.ButtonX()
		CType(Me.dgBus, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'dgBus
		'
		Me.dgBus.AllowUserToAddRows = False
		Me.dgBus.AllowUserToDeleteRows = False
		Me.dgBus.AllowUserToResizeColumns = False
		Me.dgBus.AllowUserToResizeRows = False
		Me.dgBus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.dgBus.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.dgBus.BackgroundColor = System.Drawing.Color.White
		Me.dgBus.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
		Me.dgBus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.dgBus.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
		Me.dgBus.GridColor = System.Drawing.SystemColors.ActiveBorder
		Me.dgBus.Location = New System.Drawing.Point(4, 2)
		Me.dgBus.MultiSelect = False
		Me.dgBus.Name = "dgBus"
		Me.dgBus.ReadOnly = True
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightSkyBlue
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dgBus.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.dgBus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.dgBus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgBus.Size = New System.Drawing.Size(640, 422)
		Me.dgBus.TabIndex = 1
		'
		'btnSalir
		'
		Me.btnSalir.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSalir.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
		Me.btnSalir.Location = New System.Drawing.Point(919, 428)
		Me.btnSalir.Name = "btnSalir"
		Me.btnSalir.Size = New System.Drawing.Size(75, 23)
		Me.btnSalir.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
		Me.btnSalir.TabIndex = 12
		Me.btnSalir.Text = "&Salir"
		'
		'btnTodos
		'
		Me.btnTodos.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnTodos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnTodos.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
		Me.btnTodos.Location = New System.Drawing.Point(4, 428)
		Me.btnTodos.Name = "btnTodos"
		Me.btnTodos.Size = New System.Drawing.Size(75, 23)
		Me.btnTodos.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
		Me.btnTodos.TabIndex = 13
		Me.btnTodos.Text = "Enviar &Todos"
		'
		'bgw
		'
		Me.bgw.WorkerReportsProgress = True
		'
		'Status
		'
		Me.Status.BackColor = System.Drawing.Color.White
		Me.Status.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.Status.ContainerControlProcessDialogKey = True
		Me.Status.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Status.DragDropSupport = True
		Me.Status.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Status.ForeColor = System.Drawing.Color.Black
		Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbStatus, Me.CProg})
		Me.Status.Location = New System.Drawing.Point(0, 455)
		Me.Status.Name = "Status"
		Me.Status.Size = New System.Drawing.Size(999, 22)
		Me.Status.TabIndex = 96
		Me.Status.Text = "MetroStatusBar1"
		'
		'lbStatus
		'
		Me.lbStatus.Name = "lbStatus"
		'
		'CProg
		'
		Me.CProg.Diameter = 20
		Me.CProg.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
		Me.CProg.Name = "CProg"
		Me.CProg.ProgressColor = System.Drawing.Color.MintCream
		'
		'btActualizarClientes
		'
		Me.btActualizarClientes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btActualizarClientes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btActualizarClientes.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
		Me.btActualizarClientes.Location = New System.Drawing.Point(192, 428)
		Me.btActualizarClientes.Name = "btActualizarClientes"
		Me.btActualizarClientes.Size = New System.Drawing.Size(101, 23)
		Me.btActualizarClientes.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
		Me.btActualizarClientes.TabIndex = 97
		Me.btActualizarClientes.Text = "Actualizar clientes"
		'
		'lbRespuestaError
		'
		Me.lbRespuestaError.BackColor = System.Drawing.Color.White
		Me.lbRespuestaError.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lbRespuestaError.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbRespuestaError.ForeColor = System.Drawing.Color.Black
		Me.lbRespuestaError.Location = New System.Drawing.Point(650, 32)
		Me.lbRespuestaError.Name = "lbRespuestaError"
		Me.lbRespuestaError.Size = New System.Drawing.Size(343, 385)
		Me.lbRespuestaError.TabIndex = 10025
		Me.lbRespuestaError.Text = "..."
		Me.lbRespuestaError.TextLineAlignment = System.Drawing.StringAlignment.Near
		Me.ToolTip1.SetToolTip(Me.lbRespuestaError, "Click derecho Copiar al Portapapeles")
		Me.lbRespuestaError.WordWrap = True
		'
		'LabelX5
		'
		Me.LabelX5.BackColor = System.Drawing.Color.White
		Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.LabelX5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelX5.ForeColor = System.Drawing.Color.Black
		Me.LabelX5.Location = New System.Drawing.Point(650, 3)
		Me.LabelX5.Name = "LabelX5"
		Me.LabelX5.Size = New System.Drawing.Size(72, 23)
		Me.LabelX5.TabIndex = 10026
		Me.LabelX5.Text = "Respuesta:"
		'
		'ToolTip1
		'
		Me.ToolTip1.ToolTipTitle = "Info"
		'
		'btAuditoria
		'
		Me.btAuditoria.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btAuditoria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btAuditoria.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
		Me.btAuditoria.Location = New System.Drawing.Point(85, 428)
		Me.btAuditoria.Name = "btAuditoria"
		Me.btAuditoria.Size = New System.Drawing.Size(101, 23)
		Me.btAuditoria.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
		Me.btAuditoria.TabIndex = 10027
		Me.btAuditoria.Text = "Auditoria"
		'
		'FrmTransPendientes
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(999, 477)
		Me.Controls.Add(Me.btAuditoria)
		Me.Controls.Add(Me.LabelX5)
		Me.Controls.Add(Me.lbRespuestaError)
		Me.Controls.Add(Me.btActualizarClientes)
		Me.Controls.Add(Me.Status)
		Me.Controls.Add(Me.btnTodos)
		Me.Controls.Add(Me.btnSalir)
		Me.Controls.Add(Me.dgBus)
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(665, 320)
		Me.Name = "FrmTransPendientes"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Transacciones Pendientes del Dia"
		CType(Me.dgBus, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents dgBus As System.Windows.Forms.DataGridView
	Friend WithEvents btnSalir As DevComponents.DotNetBar.ButtonX
	Friend WithEvents btnTodos As DevComponents.DotNetBar.ButtonX
	Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
	Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
	Friend WithEvents lbStatus As DevComponents.DotNetBar.LabelItem
	Dim WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
	Friend WithEvents btActualizarClientes As DevComponents.DotNetBar.ButtonX
	Friend WithEvents lbRespuestaError As DevComponents.DotNetBar.LabelX
	Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
	Friend WithEvents ToolTip1 As Windows.Forms.ToolTip
    Friend WithEvents btAuditoria As DevComponents.DotNetBar.ButtonX
End Class
