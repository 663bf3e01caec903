<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReImprimir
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
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.intDesde = New DevComponents.Editors.IntegerInput()
        Me.cbTipoDoc = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.btANro = New DevComponents.DotNetBar.ButtonX()
        CType(Me.intDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'LabelX18
        Me.LabelX18.BackColor = System.Drawing.Color.White
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.ForeColor = System.Drawing.Color.Black
        Me.LabelX18.Location = New System.Drawing.Point(12, 12)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(64, 23)
        Me.LabelX18.TabIndex = 114
        Me.LabelX18.Text = "Tipo Documento"
        'intDesde
        Me.intDesde.BackColor = System.Drawing.Color.White
        Me.intDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.intDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.intDesde.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.intDesde.FieldNavigation = CType(0, DevComponents.Editors.eInputFieldNavigation)
        Me.intDesde.ForeColor = System.Drawing.Color.Black
        Me.intDesde.Location = New System.Drawing.Point(82, 41)
        Me.intDesde.MinValue = 0
        Me.intDesde.MouseWheelValueChangeEnabled = False
        Me.intDesde.Name = "intDesde"
        Me.intDesde.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.intDesde.Size = New System.Drawing.Size(87, 22)
        Me.intDesde.TabIndex = 104
        'cbTipoDoc
        Me.cbTipoDoc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbTipoDoc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTipoDoc.DisplayMember = "Text"
        Me.cbTipoDoc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDoc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoDoc.ForeColor = System.Drawing.Color.Black
        Me.cbTipoDoc.FormattingEnabled = True
        Me.cbTipoDoc.ItemHeight = 17
        Me.cbTipoDoc.Location = New System.Drawing.Point(82, 12)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.Size = New System.Drawing.Size(131, 23)
        Me.cbTipoDoc.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.cbTipoDoc.TabIndex = 109
        'LabelX7
        Me.LabelX7.BackColor = System.Drawing.Color.White
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(12, 41)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(64, 23)
        Me.LabelX7.TabIndex = 107
        Me.LabelX7.Text = "Número"
        'btANro
        Me.btANro.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btANro.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btANro.Location = New System.Drawing.Point(138, 69)
        Me.btANro.Name = "btANro"
        Me.btANro.Size = New System.Drawing.Size(75, 23)
        Me.btANro.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btANro.TabIndex = 106
        Me.btANro.Text = "Aceptar"
        'FrmReImprimir
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 103)
        Me.Controls.Add(Me.LabelX18)
        Me.Controls.Add(Me.intDesde)
        Me.Controls.Add(Me.cbTipoDoc)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.btANro)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReImprimir"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Re Imprimir"
        CType(Me.intDesde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Private WithEvents intDesde As DevComponents.Editors.IntegerInput
    Private WithEvents cbTipoDoc As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Private WithEvents btANro As DevComponents.DotNetBar.ButtonX
End Class
