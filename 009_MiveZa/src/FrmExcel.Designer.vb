<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExcel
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
        Me.lbNotas = New DevComponents.DotNetBar.LabelX()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lbStatus = New DevComponents.DotNetBar.LabelItem()
        Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
        Me.lbFecha = New DevComponents.DotNetBar.LabelX()
        Me.lbTotal = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.lbCliente = New DevComponents.DotNetBar.LabelX()
        Me.btEnviar = New DevComponents.DotNetBar.ButtonX()
        Me.btCancelar = New DevComponents.DotNetBar.ButtonX()
        Me.lbTipo = New DevComponents.DotNetBar.LabelX()
        Me.lbNumero = New DevComponents.DotNetBar.LabelX()
        Me.lbVence = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.lbItems = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbMonto = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.lbMtoTax = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.txTrans = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'lbNotas
        '
        Me.lbNotas.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNotas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNotas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNotas.ForeColor = System.Drawing.Color.Black
        Me.lbNotas.Location = New System.Drawing.Point(12, 335)
        Me.lbNotas.Name = "lbNotas"
        Me.lbNotas.Size = New System.Drawing.Size(335, 57)
        Me.lbNotas.TabIndex = 10045
        Me.lbNotas.Text = "Nota:"
        Me.lbNotas.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbNotas.WordWrap = True
        '
        'Status
        '
        Me.Status.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.Status.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Status.ContainerControlProcessDialogKey = True
        Me.Status.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Status.DragDropSupport = True
        Me.Status.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Black
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbStatus, Me.CProg})
        Me.Status.Location = New System.Drawing.Point(0, 449)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(379, 22)
        Me.Status.TabIndex = 10044
        Me.Status.Text = "Estatus"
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
        'lbFecha
        '
        Me.lbFecha.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFecha.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFecha.FontBold = True
        Me.lbFecha.ForeColor = System.Drawing.Color.Black
        Me.lbFecha.Location = New System.Drawing.Point(106, 161)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(125, 23)
        Me.lbFecha.TabIndex = 10043
        Me.lbFecha.Text = ""
        '
        'lbTotal
        '
        Me.lbTotal.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotal.FontBold = True
        Me.lbTotal.ForeColor = System.Drawing.Color.Black
        Me.lbTotal.Location = New System.Drawing.Point(75, 306)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(125, 23)
        Me.lbTotal.TabIndex = 10042
        Me.lbTotal.Text = "0,00"
        Me.lbTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 306)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(88, 23)
        Me.LabelX1.TabIndex = 10041
        Me.LabelX1.Text = "Total Trans."
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 161)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(57, 23)
        Me.LabelX2.TabIndex = 10040
        Me.LabelX2.Text = "Fecha"
        '
        'LabelX11
        '
        Me.LabelX11.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.ForeColor = System.Drawing.Color.Black
        Me.LabelX11.Location = New System.Drawing.Point(12, 103)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(57, 23)
        Me.LabelX11.TabIndex = 10039
        Me.LabelX11.Text = "Tipo"
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.ForeColor = System.Drawing.Color.Black
        Me.label.Location = New System.Drawing.Point(12, 132)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(57, 23)
        Me.label.TabIndex = 10038
        Me.label.Text = "Número"
        '
        'lbCliente
        '
        Me.lbCliente.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCliente.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCliente.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.ForeColor = System.Drawing.Color.Black
        Me.lbCliente.Location = New System.Drawing.Point(12, 42)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(367, 55)
        Me.lbCliente.TabIndex = 10037
        Me.lbCliente.Text = "X"
        Me.lbCliente.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbCliente.WordWrap = True
        '
        'btEnviar
        '
        Me.btEnviar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btEnviar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btEnviar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btEnviar.Enabled = False
        Me.btEnviar.Location = New System.Drawing.Point(143, 399)
        Me.btEnviar.Name = "btEnviar"
        Me.btEnviar.Size = New System.Drawing.Size(109, 44)
        Me.btEnviar.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btEnviar.TabIndex = 1
        Me.btEnviar.Text = "&Enviar"
        '
        'btCancelar
        '
        Me.btCancelar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancelar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btCancelar.Location = New System.Drawing.Point(258, 399)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(109, 44)
        Me.btCancelar.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btCancelar.TabIndex = 0
        Me.btCancelar.Text = "&Cancelar"
        '
        'lbTipo
        '
        Me.lbTipo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTipo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTipo.FontBold = True
        Me.lbTipo.ForeColor = System.Drawing.Color.Black
        Me.lbTipo.Location = New System.Drawing.Point(76, 103)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(125, 23)
        Me.lbTipo.TabIndex = 10046
        Me.lbTipo.Text = "X"
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNumero.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumero.FontBold = True
        Me.lbNumero.ForeColor = System.Drawing.Color.Black
        Me.lbNumero.Location = New System.Drawing.Point(76, 132)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(125, 23)
        Me.lbNumero.TabIndex = 10047
        Me.lbNumero.Text = "X"
        '
        'lbVence
        '
        Me.lbVence.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbVence.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbVence.FontBold = True
        Me.lbVence.ForeColor = System.Drawing.Color.Black
        Me.lbVence.Location = New System.Drawing.Point(107, 190)
        Me.lbVence.Name = "lbVence"
        Me.lbVence.Size = New System.Drawing.Size(125, 23)
        Me.lbVence.TabIndex = 10049
        Me.lbVence.Text = ""
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(13, 190)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(57, 23)
        Me.LabelX4.TabIndex = 10048
        Me.LabelX4.Text = "Vencim."
        '
        'lbItems
        '
        Me.lbItems.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbItems.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbItems.FontBold = True
        Me.lbItems.ForeColor = System.Drawing.Color.Black
        Me.lbItems.Location = New System.Drawing.Point(76, 219)
        Me.lbItems.Name = "lbItems"
        Me.lbItems.Size = New System.Drawing.Size(125, 23)
        Me.lbItems.TabIndex = 10051
        Me.lbItems.Text = "0"
        Me.lbItems.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(13, 219)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(57, 23)
        Me.LabelX5.TabIndex = 10050
        Me.LabelX5.Text = "Items"
        '
        'lbMonto
        '
        Me.lbMonto.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbMonto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMonto.FontBold = True
        Me.lbMonto.ForeColor = System.Drawing.Color.Black
        Me.lbMonto.Location = New System.Drawing.Point(76, 248)
        Me.lbMonto.Name = "lbMonto"
        Me.lbMonto.Size = New System.Drawing.Size(125, 23)
        Me.lbMonto.TabIndex = 10053
        Me.lbMonto.Text = "0,00"
        Me.lbMonto.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(13, 248)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(88, 23)
        Me.LabelX6.TabIndex = 10052
        Me.LabelX6.Text = "Monto"
        '
        'lbMtoTax
        '
        Me.lbMtoTax.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbMtoTax.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMtoTax.FontBold = True
        Me.lbMtoTax.ForeColor = System.Drawing.Color.Black
        Me.lbMtoTax.Location = New System.Drawing.Point(76, 277)
        Me.lbMtoTax.Name = "lbMtoTax"
        Me.lbMtoTax.Size = New System.Drawing.Size(125, 23)
        Me.lbMtoTax.TabIndex = 10055
        Me.lbMtoTax.Text = "0,00"
        Me.lbMtoTax.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(13, 277)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(88, 23)
        Me.LabelX8.TabIndex = 10054
        Me.LabelX8.Text = "Iva"
        '
        'bgw
        '
        Me.bgw.WorkerReportsProgress = True
        '
        'txTrans
        '
        Me.txTrans.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txTrans.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txTrans.FontBold = True
        Me.txTrans.ForeColor = System.Drawing.Color.Black
        Me.txTrans.Location = New System.Drawing.Point(13, 12)
        Me.txTrans.Name = "txTrans"
        Me.txTrans.Size = New System.Drawing.Size(125, 23)
        Me.txTrans.TabIndex = 10056
        Me.txTrans.Text = "X"
        '
        'FrmExcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 471)
        Me.Controls.Add(Me.txTrans)
        Me.Controls.Add(Me.lbMtoTax)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.lbMonto)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.lbItems)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.lbVence)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.lbNumero)
        Me.Controls.Add(Me.lbTipo)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.lbNotas)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.lbFecha)
        Me.Controls.Add(Me.lbTotal)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.lbCliente)
        Me.Controls.Add(Me.btEnviar)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmExcel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Arrastre su archivo de Excel aqui"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbNotas As DevComponents.DotNetBar.LabelX
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents lbStatus As DevComponents.DotNetBar.LabelItem
    Private WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
    Friend WithEvents lbFecha As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbCliente As DevComponents.DotNetBar.LabelX
    Friend WithEvents btEnviar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btCancelar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbTipo As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNumero As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbVence As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbItems As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbMonto As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbMtoTax As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
    Friend WithEvents txTrans As DevComponents.DotNetBar.LabelX
End Class
