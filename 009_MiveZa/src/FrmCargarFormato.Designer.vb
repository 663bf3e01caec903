<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCargarFormato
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
        Me.lbMensaje = New DevComponents.DotNetBar.LabelX()
        Me.btProbarFactura = New DevComponents.DotNetBar.ButtonX()
        Me.btNotaCredito = New DevComponents.DotNetBar.ButtonX()
        Me.btCancelar = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'lbMensaje
        '
        Me.lbMensaje.BackColor = System.Drawing.Color.Transparent
        Me.lbMensaje.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensaje.ForeColor = System.Drawing.Color.Black
        Me.lbMensaje.Location = New System.Drawing.Point(12, 31)
        Me.lbMensaje.Name = "lbMensaje"
        Me.lbMensaje.Size = New System.Drawing.Size(393, 51)
        Me.lbMensaje.TabIndex = 87
        Me.lbMensaje.Text = "Ahora debe configurar que tipo de documentos se van a poder imprimir bajo el pape" & _
    "l fiscal."
        Me.lbMensaje.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbMensaje.WordWrap = True
        '
        'btProbarFactura
        '
        Me.btProbarFactura.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btProbarFactura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btProbarFactura.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btProbarFactura.Location = New System.Drawing.Point(121, 107)
        Me.btProbarFactura.Name = "btProbarFactura"
        Me.btProbarFactura.Size = New System.Drawing.Size(88, 34)
        Me.btProbarFactura.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btProbarFactura.TabIndex = 88
        Me.btProbarFactura.Text = "&Factura"
        '
        'btNotaCredito
        '
        Me.btNotaCredito.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btNotaCredito.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btNotaCredito.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btNotaCredito.Location = New System.Drawing.Point(215, 107)
        Me.btNotaCredito.Name = "btNotaCredito"
        Me.btNotaCredito.Size = New System.Drawing.Size(88, 34)
        Me.btNotaCredito.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btNotaCredito.TabIndex = 89
        Me.btNotaCredito.Text = "&Nota de Crédito"
        '
        'btCancelar
        '
        Me.btCancelar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancelar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btCancelar.Location = New System.Drawing.Point(309, 107)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(88, 34)
        Me.btCancelar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btCancelar.TabIndex = 0
        Me.btCancelar.Text = "Cancelar"
        '
        'FrmCargarFormato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 153)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btNotaCredito)
        Me.Controls.Add(Me.btProbarFactura)
        Me.Controls.Add(Me.lbMensaje)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCargarFormato"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de Impresión"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbMensaje As DevComponents.DotNetBar.LabelX
    Friend WithEvents btProbarFactura As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btNotaCredito As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btCancelar As DevComponents.DotNetBar.ButtonX
End Class
