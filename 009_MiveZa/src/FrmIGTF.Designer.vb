<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIGTF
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
        Me.btActualizar = New DevComponents.DotNetBar.ButtonX()
        Me.cbPagoIGTF = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lbTotal = New DevComponents.DotNetBar.LabelX()
        Me.lbTransaccion = New DevComponents.DotNetBar.LabelX()
        Me.lbNumero = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.lbCliente = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbPagoDivisa = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.lbIGTF = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbTotalOri = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.lbOtrosPagos = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btActualizar
        '
        Me.btActualizar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btActualizar.Location = New System.Drawing.Point(295, 284)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.Size = New System.Drawing.Size(109, 44)
        Me.btActualizar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btActualizar.TabIndex = 8
        Me.btActualizar.Text = "Aceptar Pago"
        '
        'cbPagoIGTF
        '
        Me.cbPagoIGTF.DisplayMember = "Text"
        Me.cbPagoIGTF.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbPagoIGTF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPagoIGTF.ForeColor = System.Drawing.Color.Black
        Me.cbPagoIGTF.FormattingEnabled = True
        Me.cbPagoIGTF.ItemHeight = 16
        Me.cbPagoIGTF.Location = New System.Drawing.Point(194, 157)
        Me.cbPagoIGTF.Name = "cbPagoIGTF"
        Me.cbPagoIGTF.Size = New System.Drawing.Size(194, 22)
        Me.cbPagoIGTF.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbPagoIGTF.TabIndex = 80
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(12, 12)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(66, 23)
        Me.LabelX3.TabIndex = 82
        Me.LabelX3.Text = "Transacción: "
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Sans Serif Collection", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 249)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(184, 23)
        Me.LabelX2.TabIndex = 10009
        Me.LabelX2.Text = "Total"
        '
        'lbTotal
        '
        Me.lbTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbTotal.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotal.Font = New System.Drawing.Font("Sans Serif Collection", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lbTotal.ForeColor = System.Drawing.Color.Black
        Me.lbTotal.Location = New System.Drawing.Point(202, 249)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(186, 23)
        Me.lbTotal.TabIndex = 10010
        Me.lbTotal.Text = "0.00"
        Me.lbTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbTransaccion
        '
        Me.lbTransaccion.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTransaccion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTransaccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTransaccion.ForeColor = System.Drawing.Color.Black
        Me.lbTransaccion.Location = New System.Drawing.Point(95, 12)
        Me.lbTransaccion.Name = "lbTransaccion"
        Me.lbTransaccion.Size = New System.Drawing.Size(136, 23)
        Me.lbTransaccion.TabIndex = 10011
        Me.lbTransaccion.Text = "-"
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNumero.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumero.ForeColor = System.Drawing.Color.Black
        Me.lbNumero.Location = New System.Drawing.Point(95, 41)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(136, 23)
        Me.lbNumero.TabIndex = 10013
        Me.lbNumero.Text = "-"
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(12, 41)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(66, 23)
        Me.LabelX4.TabIndex = 10012
        Me.LabelX4.Text = "Nro. Factura:"
        '
        'lbCliente
        '
        Me.lbCliente.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCliente.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.ForeColor = System.Drawing.Color.Black
        Me.lbCliente.Location = New System.Drawing.Point(95, 70)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(272, 23)
        Me.lbCliente.TabIndex = 10015
        Me.lbCliente.Text = "-"
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 70)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(66, 23)
        Me.LabelX5.TabIndex = 10014
        Me.LabelX5.Text = "Cliente:"
        '
        'lbPagoDivisa
        '
        Me.lbPagoDivisa.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbPagoDivisa.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbPagoDivisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPagoDivisa.ForeColor = System.Drawing.Color.Black
        Me.lbPagoDivisa.Location = New System.Drawing.Point(202, 128)
        Me.lbPagoDivisa.Name = "lbPagoDivisa"
        Me.lbPagoDivisa.Size = New System.Drawing.Size(186, 23)
        Me.lbPagoDivisa.TabIndex = 10017
        Me.lbPagoDivisa.Text = "0.00"
        Me.lbPagoDivisa.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(12, 128)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(110, 23)
        Me.LabelX6.TabIndex = 10016
        Me.LabelX6.Text = "Gravable IGTF"
        '
        'lbIGTF
        '
        Me.lbIGTF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbIGTF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbIGTF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIGTF.ForeColor = System.Drawing.Color.Black
        Me.lbIGTF.Location = New System.Drawing.Point(202, 186)
        Me.lbIGTF.Name = "lbIGTF"
        Me.lbIGTF.Size = New System.Drawing.Size(186, 23)
        Me.lbIGTF.TabIndex = 10019
        Me.lbIGTF.Text = "0.00"
        Me.lbIGTF.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(12, 186)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(66, 23)
        Me.LabelX7.TabIndex = 10018
        Me.LabelX7.Text = "IGTF"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 99)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(66, 23)
        Me.LabelX1.TabIndex = 10020
        Me.LabelX1.Text = "Total"
        '
        'lbTotalOri
        '
        Me.lbTotalOri.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTotalOri.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotalOri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalOri.ForeColor = System.Drawing.Color.Black
        Me.lbTotalOri.Location = New System.Drawing.Point(202, 99)
        Me.lbTotalOri.Name = "lbTotalOri"
        Me.lbTotalOri.Size = New System.Drawing.Size(186, 23)
        Me.lbTotalOri.TabIndex = 10021
        Me.lbTotalOri.Text = "0.00"
        Me.lbTotalOri.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(12, 157)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(110, 23)
        Me.LabelX8.TabIndex = 10022
        Me.LabelX8.Text = "Pago IGTF"
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(12, 215)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(132, 23)
        Me.LabelX9.TabIndex = 10023
        Me.LabelX9.Text = "Otros Pagos"
        '
        'lbOtrosPagos
        '
        Me.lbOtrosPagos.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbOtrosPagos.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbOtrosPagos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOtrosPagos.ForeColor = System.Drawing.Color.Black
        Me.lbOtrosPagos.Location = New System.Drawing.Point(202, 215)
        Me.lbOtrosPagos.Name = "lbOtrosPagos"
        Me.lbOtrosPagos.Size = New System.Drawing.Size(186, 23)
        Me.lbOtrosPagos.TabIndex = 10024
        Me.lbOtrosPagos.Text = "0.00"
        Me.lbOtrosPagos.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FrmIGTF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 334)
        Me.Controls.Add(Me.lbOtrosPagos)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.lbTotalOri)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.lbIGTF)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.lbPagoDivisa)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.lbCliente)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.lbNumero)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.lbTransaccion)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.lbTotal)
        Me.Controls.Add(Me.cbPagoIGTF)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.btActualizar)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmIGTF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pago IGTF"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btActualizar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbPagoIGTF As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTransaccion As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNumero As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbCliente As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbPagoDivisa As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbIGTF As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotalOri As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbOtrosPagos As DevComponents.DotNetBar.LabelX
End Class
