<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExcelZenlaFen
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
        Me.lbNotas = New DevComponents.DotNetBar.LabelX()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lbStatus = New DevComponents.DotNetBar.LabelItem()
        Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
        Me.lbTotal = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.btEnviar = New DevComponents.DotNetBar.ButtonX()
        Me.btCancelar = New DevComponents.DotNetBar.ButtonX()
        Me.lbNumero = New DevComponents.DotNetBar.LabelX()
        Me.lbItems = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbMonto = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.lbMtoTax = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'lbNotas
        '
        Me.lbNotas.BackColor = System.Drawing.Color.White
        Me.lbNotas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNotas.Font = New System.Drawing.Font("tw_cent", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNotas.ForeColor = System.Drawing.Color.Black
        Me.lbNotas.Location = New System.Drawing.Point(11, 157)
        Me.lbNotas.Name = "lbNotas"
        Me.lbNotas.Size = New System.Drawing.Size(356, 57)
        Me.lbNotas.TabIndex = 10045
        Me.lbNotas.Text = "..."
        Me.lbNotas.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbNotas.WordWrap = True
        '
        'Status
        '
        Me.Status.BackColor = System.Drawing.Color.White
        Me.Status.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Status.ContainerControlProcessDialogKey = True
        Me.Status.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Status.DragDropSupport = True
        Me.Status.Font = New System.Drawing.Font("tw_cent", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Black
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbStatus, Me.CProg})
        Me.Status.Location = New System.Drawing.Point(0, 299)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(379, 22)
        Me.Status.TabIndex = 10044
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
        'lbTotal
        '
        Me.lbTotal.BackColor = System.Drawing.Color.White
        Me.lbTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotal.FontBold = True
        Me.lbTotal.ForeColor = System.Drawing.Color.Black
        Me.lbTotal.Location = New System.Drawing.Point(74, 128)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(125, 23)
        Me.lbTotal.TabIndex = 10042
        Me.lbTotal.Text = "0,000.00"
        Me.lbTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(11, 128)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(88, 23)
        Me.LabelX1.TabIndex = 10041
        Me.LabelX1.Text = "Total US$"
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.White
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.ForeColor = System.Drawing.Color.Black
        Me.label.Location = New System.Drawing.Point(12, 12)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(88, 23)
        Me.label.TabIndex = 10038
        Me.label.Text = "Consecutivo N°"
        '
        'btEnviar
        '
        Me.btEnviar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btEnviar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btEnviar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btEnviar.Enabled = False
        Me.btEnviar.Location = New System.Drawing.Point(143, 249)
        Me.btEnviar.Name = "btEnviar"
        Me.btEnviar.Size = New System.Drawing.Size(109, 44)
        Me.btEnviar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btEnviar.TabIndex = 1
        Me.btEnviar.Text = "Registrar "
        '
        'btCancelar
        '
        Me.btCancelar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancelar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btCancelar.Location = New System.Drawing.Point(258, 249)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(109, 44)
        Me.btCancelar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btCancelar.TabIndex = 0
        Me.btCancelar.Text = "Cancelar"
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.White
        Me.lbNumero.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumero.FontBold = True
        Me.lbNumero.ForeColor = System.Drawing.Color.Black
        Me.lbNumero.Location = New System.Drawing.Point(106, 12)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(94, 23)
        Me.lbNumero.TabIndex = 10047
        Me.lbNumero.Text = "00000000"
        Me.lbNumero.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbItems
        '
        Me.lbItems.BackColor = System.Drawing.Color.White
        Me.lbItems.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbItems.FontBold = True
        Me.lbItems.ForeColor = System.Drawing.Color.Black
        Me.lbItems.Location = New System.Drawing.Point(75, 41)
        Me.lbItems.Name = "lbItems"
        Me.lbItems.Size = New System.Drawing.Size(125, 23)
        Me.lbItems.TabIndex = 10051
        Me.lbItems.Text = "00000000"
        Me.lbItems.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 41)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(57, 23)
        Me.LabelX5.TabIndex = 10050
        Me.LabelX5.Text = "Items:"
        '
        'lbMonto
        '
        Me.lbMonto.BackColor = System.Drawing.Color.White
        Me.lbMonto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMonto.FontBold = True
        Me.lbMonto.ForeColor = System.Drawing.Color.Black
        Me.lbMonto.Location = New System.Drawing.Point(75, 70)
        Me.lbMonto.Name = "lbMonto"
        Me.lbMonto.Size = New System.Drawing.Size(125, 23)
        Me.lbMonto.TabIndex = 10053
        Me.lbMonto.Text = "0,000.00"
        Me.lbMonto.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(12, 70)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(88, 23)
        Me.LabelX6.TabIndex = 10052
        Me.LabelX6.Text = "Monto Base US$"
        '
        'lbMtoTax
        '
        Me.lbMtoTax.BackColor = System.Drawing.Color.White
        Me.lbMtoTax.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMtoTax.FontBold = True
        Me.lbMtoTax.ForeColor = System.Drawing.Color.Black
        Me.lbMtoTax.Location = New System.Drawing.Point(75, 99)
        Me.lbMtoTax.Name = "lbMtoTax"
        Me.lbMtoTax.Size = New System.Drawing.Size(125, 23)
        Me.lbMtoTax.TabIndex = 10055
        Me.lbMtoTax.Text = "0,000.00"
        Me.lbMtoTax.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(12, 99)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(88, 23)
        Me.LabelX8.TabIndex = 10054
        Me.LabelX8.Text = "Monto Tax US$"
        '
        'bgw
        '
        Me.bgw.WorkerReportsProgress = True
        '
        'FrmExcelZenlaFen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 321)
        Me.Controls.Add(Me.lbMtoTax)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.lbMonto)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.lbItems)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.lbNumero)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.lbNotas)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.lbTotal)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.btEnviar)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("tw_cent", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmExcelZenlaFen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Envio de documentos del archivo Excel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbNotas As DevComponents.DotNetBar.LabelX
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents lbStatus As DevComponents.DotNetBar.LabelItem
    Private WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
    Friend WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents btEnviar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btCancelar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbNumero As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbItems As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbMonto As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbMtoTax As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
End Class
