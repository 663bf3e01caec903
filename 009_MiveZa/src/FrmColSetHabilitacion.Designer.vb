<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmColSetHabilitacion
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
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.btCrearTransacciones = New DevComponents.DotNetBar.ButtonX()
        Me.iiFacturas = New DevComponents.Editors.IntegerInput()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.iiNotaCredito = New DevComponents.Editors.IntegerInput()
        Me.iiNotaDebito = New DevComponents.Editors.IntegerInput()
        Me.btEliminarSetTransacciones = New DevComponents.DotNetBar.ButtonX()
        CType(Me.iiFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiNotaCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiNotaDebito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.White
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.ForeColor = System.Drawing.Color.Black
        Me.label.Location = New System.Drawing.Point(24, 35)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(119, 23)
        Me.label.TabIndex = 79
        Me.label.Text = "N° Facturas"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(24, 64)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(158, 23)
        Me.LabelX1.TabIndex = 80
        Me.LabelX1.Text = "N° Notas de Crédito"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(24, 93)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(168, 23)
        Me.LabelX2.TabIndex = 81
        Me.LabelX2.Text = "N° Notas de Débito"
        '
        'btCrearTransacciones
        '
        Me.btCrearTransacciones.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btCrearTransacciones.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btCrearTransacciones.Font = New System.Drawing.Font("IBM Plex Sans Text", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCrearTransacciones.Location = New System.Drawing.Point(217, 130)
        Me.btCrearTransacciones.Name = "btCrearTransacciones"
        Me.btCrearTransacciones.Size = New System.Drawing.Size(144, 36)
        Me.btCrearTransacciones.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btCrearTransacciones.TabIndex = 3
        Me.btCrearTransacciones.Text = "Crear Transacciones"
        '
        'iiFacturas
        '
        Me.iiFacturas.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiFacturas.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiFacturas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiFacturas.FocusHighlightColor = System.Drawing.Color.White
        Me.iiFacturas.FocusHighlightEnabled = True
        Me.iiFacturas.Font = New System.Drawing.Font("IBM Plex Sans Text", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iiFacturas.ForeColor = System.Drawing.Color.Black
        Me.iiFacturas.Location = New System.Drawing.Point(188, 35)
        Me.iiFacturas.MaxValue = 50
        Me.iiFacturas.MinValue = 2
        Me.iiFacturas.Name = "iiFacturas"
        Me.iiFacturas.Size = New System.Drawing.Size(30, 22)
        Me.iiFacturas.TabIndex = 0
        Me.iiFacturas.Value = 30
        Me.iiFacturas.WatermarkText = ""
        '
        'LabelX16
        '
        Me.LabelX16.BackColor = System.Drawing.Color.White
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Font = New System.Drawing.Font("IBM Plex Sans Text", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX16.ForeColor = System.Drawing.Color.Black
        Me.LabelX16.Location = New System.Drawing.Point(24, 3)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(346, 23)
        Me.LabelX16.TabIndex = 84
        Me.LabelX16.Text = "Cantidad de documentos para el set de habilitación"
        '
        'iiNotaCredito
        '
        Me.iiNotaCredito.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNotaCredito.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNotaCredito.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNotaCredito.FocusHighlightColor = System.Drawing.Color.White
        Me.iiNotaCredito.FocusHighlightEnabled = True
        Me.iiNotaCredito.Font = New System.Drawing.Font("IBM Plex Sans Text", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iiNotaCredito.ForeColor = System.Drawing.Color.Black
        Me.iiNotaCredito.Location = New System.Drawing.Point(188, 63)
        Me.iiNotaCredito.MaxValue = 20
        Me.iiNotaCredito.MinValue = 0
        Me.iiNotaCredito.Name = "iiNotaCredito"
        Me.iiNotaCredito.Size = New System.Drawing.Size(30, 22)
        Me.iiNotaCredito.TabIndex = 1
        Me.iiNotaCredito.Value = 10
        Me.iiNotaCredito.WatermarkText = ""
        '
        'iiNotaDebito
        '
        Me.iiNotaDebito.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNotaDebito.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNotaDebito.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNotaDebito.FocusHighlightColor = System.Drawing.Color.White
        Me.iiNotaDebito.FocusHighlightEnabled = True
        Me.iiNotaDebito.Font = New System.Drawing.Font("IBM Plex Sans Text", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iiNotaDebito.ForeColor = System.Drawing.Color.Black
        Me.iiNotaDebito.Location = New System.Drawing.Point(188, 94)
        Me.iiNotaDebito.MaxValue = 20
        Me.iiNotaDebito.MinValue = 0
        Me.iiNotaDebito.Name = "iiNotaDebito"
        Me.iiNotaDebito.Size = New System.Drawing.Size(30, 22)
        Me.iiNotaDebito.TabIndex = 2
        Me.iiNotaDebito.Value = 10
        Me.iiNotaDebito.WatermarkText = ""
        '
        'btEliminarSetTransacciones
        '
        Me.btEliminarSetTransacciones.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btEliminarSetTransacciones.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btEliminarSetTransacciones.Font = New System.Drawing.Font("IBM Plex Sans Text", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEliminarSetTransacciones.Location = New System.Drawing.Point(24, 130)
        Me.btEliminarSetTransacciones.Name = "btEliminarSetTransacciones"
        Me.btEliminarSetTransacciones.Size = New System.Drawing.Size(144, 36)
        Me.btEliminarSetTransacciones.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btEliminarSetTransacciones.TabIndex = 4
        Me.btEliminarSetTransacciones.Text = "Eliminar Set Transacciones"
        '
        'FrmColSetHabilitacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(375, 178)
        Me.Controls.Add(Me.btEliminarSetTransacciones)
        Me.Controls.Add(Me.iiNotaDebito)
        Me.Controls.Add(Me.iiNotaCredito)
        Me.Controls.Add(Me.LabelX16)
        Me.Controls.Add(Me.btCrearTransacciones)
        Me.Controls.Add(Me.iiFacturas)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.label)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("IBM Plex Sans Text", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmColSetHabilitacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Colombia Generar set documento para Habilitación"
        CType(Me.iiFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiNotaCredito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiNotaDebito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents btCrearTransacciones As DevComponents.DotNetBar.ButtonX
    Private WithEvents iiFacturas As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Private WithEvents iiNotaCredito As DevComponents.Editors.IntegerInput
    Private WithEvents iiNotaDebito As DevComponents.Editors.IntegerInput
    Private WithEvents btEliminarSetTransacciones As DevComponents.DotNetBar.ButtonX
End Class
