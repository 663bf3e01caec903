<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmControlSend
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
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.lbEsta = New DevComponents.DotNetBar.LabelX()
        Me.MetroTilePanel1 = New DevComponents.DotNetBar.Metro.MetroTilePanel()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.mtRptX = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.mtRptZ = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.mtDoc = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.SuspendLayout()
        '
        'BGW
        '
        Me.BGW.WorkerReportsProgress = True
        '
        'lbEsta
        '
        Me.lbEsta.BackColor = System.Drawing.Color.White
        Me.lbEsta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEsta.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEsta.ForeColor = System.Drawing.Color.Black
        Me.lbEsta.Location = New System.Drawing.Point(9, 12)
        Me.lbEsta.Name = "lbEsta"
        Me.lbEsta.Size = New System.Drawing.Size(185, 30)
        Me.lbEsta.TabIndex = 75
        Me.lbEsta.Text = "NORMAL"
        Me.lbEsta.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'MetroTilePanel1
        '
        Me.MetroTilePanel1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.MetroTilePanel1.BackgroundStyle.Class = ""
        Me.MetroTilePanel1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTilePanel1.ContainerControlProcessDialogKey = True
        Me.MetroTilePanel1.DragDropSupport = True
        Me.MetroTilePanel1.ForeColor = System.Drawing.Color.Black
        Me.MetroTilePanel1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.MetroTilePanel1.Location = New System.Drawing.Point(-3, 53)
        Me.MetroTilePanel1.Name = "MetroTilePanel1"
        Me.MetroTilePanel1.Size = New System.Drawing.Size(212, 306)
        Me.MetroTilePanel1.TabIndex = 76
        Me.MetroTilePanel1.Text = "MetroTilePanel1"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.MultiLine = True
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mtRptX, Me.mtRptZ, Me.mtDoc})
        Me.ItemContainer1.TitleStyle.Class = ""
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'mtRptX
        '
        Me.mtRptX.Name = "mtRptX"
        Me.mtRptX.SymbolColor = System.Drawing.Color.Empty
        Me.mtRptX.Text = "Listar Reporte X"
        Me.mtRptX.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.[Default]
        Me.mtRptX.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.mtRptX.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.mtRptX.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.mtRptX.TitleTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mtRptZ
        '
        Me.mtRptZ.Name = "mtRptZ"
        Me.mtRptZ.SymbolColor = System.Drawing.Color.Empty
        Me.mtRptZ.Text = "Cerrar Caja"
        Me.mtRptZ.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.[Default]
        Me.mtRptZ.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.mtRptZ.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.mtRptZ.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'mtDoc
        '
        Me.mtDoc.Name = "mtDoc"
        Me.mtDoc.SymbolColor = System.Drawing.Color.Empty
        Me.mtDoc.Text = "Cancelar"
        Me.mtDoc.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.[Default]
        Me.mtDoc.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.mtDoc.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.mtDoc.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'FrmControlSend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(202, 357)
        Me.Controls.Add(Me.MetroTilePanel1)
        Me.Controls.Add(Me.lbEsta)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmControlSend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "APS 9270"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbEsta As DevComponents.DotNetBar.LabelX
    Private WithEvents MetroTilePanel1 As DevComponents.DotNetBar.Metro.MetroTilePanel
    Private WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents mtRptX As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents mtRptZ As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents mtDoc As DevComponents.DotNetBar.Metro.MetroTileItem
End Class
