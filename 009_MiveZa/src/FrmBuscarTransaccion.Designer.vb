<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBuscarTransaccion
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
        Me.lbCliente = New DevComponents.DotNetBar.LabelX()
        Me.btEnviar = New DevComponents.DotNetBar.ButtonX()
        Me.lTipo = New DevComponents.DotNetBar.LabelX()
        Me.cbTipo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.btBuscar = New DevComponents.DotNetBar.ButtonX()
        Me.lbNumero = New DevComponents.DotNetBar.LabelX()
        Me.txNumero = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbMonto = New DevComponents.DotNetBar.LabelX()
        Me.lbFecha = New DevComponents.DotNetBar.LabelX()
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lbStatus = New DevComponents.DotNetBar.LabelItem()
        Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
        Me.bgwBuscar = New System.ComponentModel.BackgroundWorker()
        Me.lbInfo = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'lbCliente
        '
        '
        '
        '
        Me.lbCliente.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCliente.BackColor = System.Drawing.Color.White
        Me.lbCliente.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.ForeColor = System.Drawing.Color.Black
        Me.lbCliente.Location = New System.Drawing.Point(12, 70)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(456, 55)
        Me.lbCliente.TabIndex = 10017
        Me.lbCliente.Text = "-------------------------------------"
        Me.lbCliente.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbCliente.WordWrap = True
        '
        'btEnviar
        '
        Me.btEnviar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btEnviar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btEnviar.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.btEnviar.Location = New System.Drawing.Point(353, 214)
        Me.btEnviar.Name = "btEnviar"
        Me.btEnviar.Size = New System.Drawing.Size(109, 44)
        Me.btEnviar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btEnviar.TabIndex = 2
        Me.btEnviar.Text = "Re Envio"
        '
        'lTipo
        '
        '
        '
        '
        Me.lTipo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lTipo.BackColor = System.Drawing.Color.White
        Me.lTipo.ForeColor = System.Drawing.Color.Black
        Me.lTipo.Location = New System.Drawing.Point(12, 12)
        Me.lTipo.Name = "lTipo"
        Me.lTipo.Size = New System.Drawing.Size(57, 23)
        Me.lTipo.TabIndex = 10024
        Me.lTipo.Text = "Tipo Doc:"
        '
        'cbTipo
        '
        Me.cbTipo.DisplayMember = "Name"
        Me.cbTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo.ForeColor = System.Drawing.Color.Black
        Me.cbTipo.FormattingEnabled = True
        Me.cbTipo.ItemHeight = 16
        Me.cbTipo.Location = New System.Drawing.Point(75, 12)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Size = New System.Drawing.Size(138, 22)
        Me.cbTipo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTipo.TabIndex = 3
        '
        'btBuscar
        '
        Me.btBuscar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btBuscar.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.btBuscar.Location = New System.Drawing.Point(219, 40)
        Me.btBuscar.Name = "btBuscar"
        Me.btBuscar.Size = New System.Drawing.Size(24, 22)
        Me.btBuscar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btBuscar.TabIndex = 1
        Me.btBuscar.Text = "..."
        '
        'lbNumero
        '
        '
        '
        '
        Me.lbNumero.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumero.BackColor = System.Drawing.Color.White
        Me.lbNumero.ForeColor = System.Drawing.Color.Black
        Me.lbNumero.Location = New System.Drawing.Point(12, 40)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(56, 23)
        Me.lbNumero.TabIndex = 10023
        Me.lbNumero.Text = "Numero:"
        '
        'txNumero
        '
        '
        '
        '
        Me.txNumero.Border.Class = "TextBoxBorder"
        Me.txNumero.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txNumero.DisabledBackColor = System.Drawing.Color.White
        Me.txNumero.BackColor = System.Drawing.Color.White
        Me.txNumero.ForeColor = System.Drawing.Color.Black
        Me.txNumero.Location = New System.Drawing.Point(74, 40)
        Me.txNumero.MaxLength = 20
        Me.txNumero.Name = "txNumero"
        Me.txNumero.Size = New System.Drawing.Size(139, 22)
        Me.txNumero.TabIndex = 0
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.BackColor = System.Drawing.Color.White
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 127)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(88, 23)
        Me.LabelX2.TabIndex = 10025
        Me.LabelX2.Text = "Fecha/Declaro:"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 156)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(88, 23)
        Me.LabelX1.TabIndex = 10026
        Me.LabelX1.Text = "Monto:"
        '
        'lbMonto
        '
        '
        '
        '
        Me.lbMonto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMonto.BackColor = System.Drawing.Color.White
        Me.lbMonto.FontBold = True
        Me.lbMonto.ForeColor = System.Drawing.Color.Black
        Me.lbMonto.Location = New System.Drawing.Point(75, 156)
        Me.lbMonto.Name = "lbMonto"
        Me.lbMonto.Size = New System.Drawing.Size(125, 23)
        Me.lbMonto.TabIndex = 10027
        Me.lbMonto.Text = "LabelX1"
        Me.lbMonto.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbFecha
        '
        '
        '
        '
        Me.lbFecha.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFecha.BackColor = System.Drawing.Color.White
        Me.lbFecha.FontBold = True
        Me.lbFecha.ForeColor = System.Drawing.Color.Black
        Me.lbFecha.Location = New System.Drawing.Point(75, 127)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(125, 23)
        Me.lbFecha.TabIndex = 10028
        Me.lbFecha.Text = "LabelX1"
        '
        'bgw
        '
        Me.bgw.WorkerReportsProgress = True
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
        Me.Status.Font = New System.Drawing.Font("Arial", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Black
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbStatus, Me.CProg})
        Me.Status.Location = New System.Drawing.Point(0, 264)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(474, 22)
        Me.Status.TabIndex = 10031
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
        'bgwBuscar
        '
        Me.bgwBuscar.WorkerReportsProgress = True
        '
        'lbInfo
        '
        '
        '
        '
        Me.lbInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbInfo.BackColor = System.Drawing.Color.White
        Me.lbInfo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInfo.ForeColor = System.Drawing.Color.Black
        Me.lbInfo.Location = New System.Drawing.Point(12, 185)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.Size = New System.Drawing.Size(335, 73)
        Me.lbInfo.TabIndex = 10032
        Me.lbInfo.Text = "-------------------------------------"
        Me.lbInfo.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbInfo.WordWrap = True
        '
        'FrmBuscarTransaccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 286)
        Me.Controls.Add(Me.lbInfo)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.lbFecha)
        Me.Controls.Add(Me.lbMonto)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.lTipo)
        Me.Controls.Add(Me.cbTipo)
        Me.Controls.Add(Me.btBuscar)
        Me.Controls.Add(Me.lbNumero)
        Me.Controls.Add(Me.txNumero)
        Me.Controls.Add(Me.lbCliente)
        Me.Controls.Add(Me.btEnviar)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBuscarTransaccion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reenviar:"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbCliente As DevComponents.DotNetBar.LabelX
    Friend WithEvents btEnviar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lTipo As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbTipo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btBuscar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbNumero As DevComponents.DotNetBar.LabelX
    Friend WithEvents txNumero As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbMonto As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbFecha As DevComponents.DotNetBar.LabelX
    Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents lbStatus As DevComponents.DotNetBar.LabelItem
    Private WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
    Friend WithEvents bgwBuscar As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbInfo As DevComponents.DotNetBar.LabelX
End Class
