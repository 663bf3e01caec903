<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmControl
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.StatusLb = New DevComponents.DotNetBar.LabelItem()
        Me.LbProg = New DevComponents.DotNetBar.LabelItem()
        Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.MTGuardarZ = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.MTGaveta = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.MTNoFiscal = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.MetroTilePanel1 = New DevComponents.DotNetBar.Metro.MetroTilePanel()
        Me.ItemContainer = New DevComponents.DotNetBar.ItemContainer()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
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
        Me.Status.Font = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Black
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.StatusLb, Me.LbProg, Me.CProg})
        Me.Status.Location = New System.Drawing.Point(0, 392)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(847, 22)
        Me.Status.TabIndex = 94
        Me.Status.Text = "Status bar 1"
        '
        'StatusLb
        '
        Me.StatusLb.Name = "StatusLb"
        '
        'LbProg
        '
        Me.LbProg.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.LbProg.Name = "LbProg"
        Me.LbProg.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LbProg.Visible = False
        '
        'CProg
        '
        Me.CProg.Diameter = 20
        Me.CProg.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.CProg.Name = "CProg"
        Me.CProg.ProgressColor = System.Drawing.Color.MintCream
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.MultiLine = True
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MTGuardarZ, Me.MTGaveta, Me.MTNoFiscal})
        '
        '
        '
        Me.ItemContainer1.TitleStyle.Class = ""
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MTGuardarZ
        '
        Me.MTGuardarZ.Name = "MTGuardarZ"
        Me.MTGuardarZ.SymbolColor = System.Drawing.Color.Empty
        Me.MTGuardarZ.Text = "GUARDAR Z"
        Me.MTGuardarZ.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.MTGuardarZ.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGuardarZ.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGuardarZ.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MTGaveta
        '
        Me.MTGaveta.Name = "MTGaveta"
        Me.MTGaveta.SymbolColor = System.Drawing.Color.Empty
        Me.MTGaveta.Text = "ABRIR GAVETA"
        Me.MTGaveta.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.MTGaveta.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGaveta.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGaveta.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MTNoFiscal
        '
        Me.MTNoFiscal.Name = "MTNoFiscal"
        Me.MTNoFiscal.SymbolColor = System.Drawing.Color.Empty
        Me.MTNoFiscal.Text = "NO FISCAL"
        Me.MTNoFiscal.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.MTNoFiscal.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTNoFiscal.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTNoFiscal.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MetroTilePanel1
        '
        Me.MetroTilePanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MetroTilePanel1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.MetroTilePanel1.BackgroundStyle.Class = ""
        Me.MetroTilePanel1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTilePanel1.ContainerControlProcessDialogKey = True
        Me.MetroTilePanel1.DragDropSupport = True
        Me.MetroTilePanel1.ForeColor = System.Drawing.Color.Black
        Me.MetroTilePanel1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer})
        Me.MetroTilePanel1.Location = New System.Drawing.Point(12, 12)
        Me.MetroTilePanel1.Name = "MetroTilePanel1"
        Me.MetroTilePanel1.Size = New System.Drawing.Size(823, 374)
        Me.MetroTilePanel1.TabIndex = 97
        Me.MetroTilePanel1.Text = "MetroTilePanel1"
        '
        'ItemContainer
        '
        '
        '
        '
        Me.ItemContainer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer.MultiLine = True
        Me.ItemContainer.Name = "ItemContainer"
        '
        '
        '
        Me.ItemContainer.TitleStyle.Class = ""
        Me.ItemContainer.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Timer
        '
        Me.Timer.Interval = 30000
        '
        'FrmControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(847, 414)
        Me.Controls.Add(Me.MetroTilePanel1)
        Me.Controls.Add(Me.Status)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(863, 442)
        Me.Name = "FrmControl"
        Me.SettingsButtonText = "lang"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Panel de Control"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents StatusLb As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LbProg As DevComponents.DotNetBar.LabelItem
    Private WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
    Private WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents MTGuardarZ As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents MTGaveta As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents MTNoFiscal As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents MetroTilePanel1 As DevComponents.DotNetBar.Metro.MetroTilePanel
    Private WithEvents ItemContainer As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents Timer As System.Windows.Forms.Timer
End Class
