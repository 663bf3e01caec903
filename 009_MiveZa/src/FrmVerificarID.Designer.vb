<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVerificarID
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
        Me.btBus = New DevComponents.DotNetBar.ButtonX()
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.IdTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ckTipoID3 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lbDescrip = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.IdValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.DvValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lbInfo = New DevComponents.DotNetBar.LabelX()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lbStatus = New DevComponents.DotNetBar.LabelItem()
        Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
        Me.bgwBuscar = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'btBus
        '
        Me.btBus.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btBus.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btBus.Location = New System.Drawing.Point(269, 9)
        Me.btBus.Name = "btBus"
        Me.btBus.Size = New System.Drawing.Size(86, 48)
        Me.btBus.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btBus.TabIndex = 78
        Me.btBus.Text = "Buscar"
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.ForeColor = System.Drawing.Color.Black
        Me.label.Location = New System.Drawing.Point(12, 6)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(66, 23)
        Me.label.TabIndex = 79
        Me.label.Text = "ID:"
        '
        'IdTextBox
        '
        Me.IdTextBox.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.IdTextBox.Border.Class = "TextBoxBorder"
        Me.IdTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IdTextBox.DisabledBackColor = System.Drawing.Color.White
        Me.IdTextBox.ForeColor = System.Drawing.Color.Black
        Me.IdTextBox.Location = New System.Drawing.Point(110, 9)
        Me.IdTextBox.MaxLength = 30
        Me.IdTextBox.Name = "txID"
        Me.IdTextBox.Size = New System.Drawing.Size(142, 22)
        Me.IdTextBox.TabIndex = 77
        '
        'ckTipoID3
        '
        Me.ckTipoID3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckTipoID3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckTipoID3.ForeColor = System.Drawing.Color.Black
        Me.ckTipoID3.Location = New System.Drawing.Point(110, 37)
        Me.ckTipoID3.Name = "ckTipoID3"
        Me.ckTipoID3.Size = New System.Drawing.Size(134, 20)
        Me.ckTipoID3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckTipoID3.TabIndex = 165
        Me.ckTipoID3.Text = "RUC"
        '
        'lbDescrip
        '
        Me.lbDescrip.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbDescrip.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDescrip.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescrip.ForeColor = System.Drawing.Color.Black
        Me.lbDescrip.Location = New System.Drawing.Point(110, 63)
        Me.lbDescrip.Name = "lbDescrip"
        Me.lbDescrip.Size = New System.Drawing.Size(376, 23)
        Me.lbDescrip.TabIndex = 167
        Me.lbDescrip.Text = "Nombre"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 63)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(88, 23)
        Me.LabelX1.TabIndex = 166
        Me.LabelX1.Text = "Descripcion:"
        '
        'IdValueLabel
        '
        Me.IdValueLabel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.IdValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IdValueLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IdValueLabel.ForeColor = System.Drawing.Color.Black
        Me.IdValueLabel.Location = New System.Drawing.Point(110, 92)
        Me.IdValueLabel.Name = "lbID"
        Me.IdValueLabel.Size = New System.Drawing.Size(287, 23)
        Me.IdValueLabel.TabIndex = 169
        Me.IdValueLabel.Text = "Nombre"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(12, 92)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(74, 23)
        Me.LabelX3.TabIndex = 168
        Me.LabelX3.Text = "ID:"
        '
        'DvValueLabel
        '
        Me.DvValueLabel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.DvValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DvValueLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DvValueLabel.ForeColor = System.Drawing.Color.Black
        Me.DvValueLabel.Location = New System.Drawing.Point(110, 121)
        Me.DvValueLabel.Name = "lbDV"
        Me.DvValueLabel.Size = New System.Drawing.Size(287, 23)
        Me.DvValueLabel.TabIndex = 171
        Me.DvValueLabel.Text = "Nombre"
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(12, 121)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(74, 23)
        Me.LabelX4.TabIndex = 170
        Me.LabelX4.Text = "Digito V:"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 150)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(88, 23)
        Me.LabelX2.TabIndex = 172
        Me.LabelX2.Text = "Información:"
        '
        'lbInfo
        '
        Me.lbInfo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInfo.ForeColor = System.Drawing.Color.Black
        Me.lbInfo.Location = New System.Drawing.Point(110, 154)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.Size = New System.Drawing.Size(373, 140)
        Me.lbInfo.TabIndex = 173
        Me.lbInfo.Text = "Nombre"
        Me.lbInfo.TextLineAlignment = System.Drawing.StringAlignment.Near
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
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbStatus, Me.CProg})
        Me.Status.Location = New System.Drawing.Point(0, 302)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(486, 22)
        Me.Status.TabIndex = 10032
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
        'FrmVerificarID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 324)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.lbInfo)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.DvValueLabel)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.IdValueLabel)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.lbDescrip)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ckTipoID3)
        Me.Controls.Add(Me.btBus)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.IdTextBox)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmVerificarID"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verificación de ID Fiscal"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btBus As DevComponents.DotNetBar.ButtonX
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents IdTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ckTipoID3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbDescrip As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents IdValueLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DvValueLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbInfo As DevComponents.DotNetBar.LabelX
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents lbStatus As DevComponents.DotNetBar.LabelItem
    Private WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
    Friend WithEvents bgwBuscar As System.ComponentModel.BackgroundWorker
End Class
