<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPanelMetodosPagos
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
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.txTarj = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCred = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txAdel = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.txImp = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.txCheque = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.txEfec = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btSendTarj = New DevComponents.DotNetBar.ButtonX()
        Me.btImpTarj = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.dgTARJ = New System.Windows.Forms.DataGridView()
        Me.ckUsarIGTF = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckActTransaccionIGTF = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbTaxITGF = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        CType(Me.dgTARJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelX11
        '
        Me.LabelX11.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.ForeColor = System.Drawing.Color.Black
        Me.LabelX11.Location = New System.Drawing.Point(11, 162)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(65, 23)
        Me.LabelX11.TabIndex = 104
        Me.LabelX11.Text = "Tarjeta :"
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(12, 132)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(65, 23)
        Me.LabelX10.TabIndex = 105
        Me.LabelX10.Text = "Crédito :"
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(12, 72)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(65, 23)
        Me.LabelX8.TabIndex = 106
        Me.LabelX8.Text = "Adelando:"
        '
        'txTarj
        '
        Me.txTarj.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txTarj.Border.Class = "TextBoxBorder"
        Me.txTarj.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txTarj.DisabledBackColor = System.Drawing.Color.White
        Me.txTarj.ForeColor = System.Drawing.Color.Black
        Me.txTarj.Location = New System.Drawing.Point(83, 162)
        Me.txTarj.MaxLength = 14
        Me.txTarj.Name = "txTarj"
        Me.txTarj.Size = New System.Drawing.Size(148, 22)
        Me.txTarj.TabIndex = 6
        Me.txTarj.Text = "txTarjetas"
        '
        'txCred
        '
        Me.txCred.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCred.Border.Class = "TextBoxBorder"
        Me.txCred.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCred.DisabledBackColor = System.Drawing.Color.White
        Me.txCred.ForeColor = System.Drawing.Color.Black
        Me.txCred.Location = New System.Drawing.Point(83, 132)
        Me.txCred.MaxLength = 14
        Me.txCred.Name = "txCred"
        Me.txCred.Size = New System.Drawing.Size(148, 22)
        Me.txCred.TabIndex = 5
        Me.txCred.Text = "Crédito :"
        '
        'txAdel
        '
        Me.txAdel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txAdel.Border.Class = "TextBoxBorder"
        Me.txAdel.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txAdel.DisabledBackColor = System.Drawing.Color.White
        Me.txAdel.ForeColor = System.Drawing.Color.Black
        Me.txAdel.Location = New System.Drawing.Point(83, 72)
        Me.txAdel.MaxLength = 14
        Me.txAdel.Name = "txAdel"
        Me.txAdel.Size = New System.Drawing.Size(148, 22)
        Me.txAdel.TabIndex = 3
        Me.txAdel.Text = "Adelando:"
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(12, 102)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(65, 23)
        Me.LabelX9.TabIndex = 107
        Me.LabelX9.Text = "Impuesto:"
        '
        'txImp
        '
        Me.txImp.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txImp.Border.Class = "TextBoxBorder"
        Me.txImp.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txImp.DisabledBackColor = System.Drawing.Color.White
        Me.txImp.ForeColor = System.Drawing.Color.Black
        Me.txImp.Location = New System.Drawing.Point(83, 102)
        Me.txImp.MaxLength = 14
        Me.txImp.Name = "txImp"
        Me.txImp.Size = New System.Drawing.Size(148, 22)
        Me.txImp.TabIndex = 4
        Me.txImp.Text = "Impuesto:"
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(12, 42)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(65, 23)
        Me.LabelX7.TabIndex = 108
        Me.LabelX7.Text = "Cheque:"
        '
        'txCheque
        '
        Me.txCheque.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCheque.Border.Class = "TextBoxBorder"
        Me.txCheque.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCheque.DisabledBackColor = System.Drawing.Color.White
        Me.txCheque.ForeColor = System.Drawing.Color.Black
        Me.txCheque.Location = New System.Drawing.Point(83, 42)
        Me.txCheque.MaxLength = 14
        Me.txCheque.Name = "txCheque"
        Me.txCheque.Size = New System.Drawing.Size(148, 22)
        Me.txCheque.TabIndex = 2
        Me.txCheque.Text = "Cheque:"
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(65, 23)
        Me.LabelX5.TabIndex = 109
        Me.LabelX5.Text = "Efectivo:"
        '
        'txEfec
        '
        Me.txEfec.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txEfec.Border.Class = "TextBoxBorder"
        Me.txEfec.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txEfec.DisabledBackColor = System.Drawing.Color.White
        Me.txEfec.ForeColor = System.Drawing.Color.Black
        Me.txEfec.Location = New System.Drawing.Point(83, 12)
        Me.txEfec.MaxLength = 14
        Me.txEfec.Name = "txEfec"
        Me.txEfec.Size = New System.Drawing.Size(148, 22)
        Me.txEfec.TabIndex = 1
        Me.txEfec.Text = "Efectivo:"
        '
        'btSendTarj
        '
        Me.btSendTarj.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btSendTarj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btSendTarj.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btSendTarj.Location = New System.Drawing.Point(371, 589)
        Me.btSendTarj.Name = "btSendTarj"
        Me.btSendTarj.Size = New System.Drawing.Size(75, 23)
        Me.btSendTarj.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btSendTarj.TabIndex = 100
        Me.btSendTarj.Text = "Aceptar"
        '
        'btImpTarj
        '
        Me.btImpTarj.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btImpTarj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btImpTarj.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btImpTarj.Location = New System.Drawing.Point(11, 589)
        Me.btImpTarj.Name = "btImpTarj"
        Me.btImpTarj.Size = New System.Drawing.Size(100, 23)
        Me.btImpTarj.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btImpTarj.TabIndex = 102
        Me.btImpTarj.Text = "Cancelar"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(11, 191)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(65, 23)
        Me.LabelX3.TabIndex = 101
        Me.LabelX3.Text = "Tarjetas :"
        '
        'dgTARJ
        '
        Me.dgTARJ.AllowUserToAddRows = False
        Me.dgTARJ.AllowUserToDeleteRows = False
        Me.dgTARJ.AllowUserToOrderColumns = True
        Me.dgTARJ.AllowUserToResizeColumns = False
        Me.dgTARJ.AllowUserToResizeRows = False
        Me.dgTARJ.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgTARJ.BackgroundColor = System.Drawing.Color.White
        Me.dgTARJ.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgTARJ.ColumnHeadersHeight = 29
        Me.dgTARJ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgTARJ.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgTARJ.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgTARJ.Location = New System.Drawing.Point(83, 190)
        Me.dgTARJ.MultiSelect = False
        Me.dgTARJ.Name = "dgTARJ"
        Me.dgTARJ.RowHeadersWidth = 51
        Me.dgTARJ.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgTARJ.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTARJ.Size = New System.Drawing.Size(363, 311)
        Me.dgTARJ.TabIndex = 99
        '
        'ckUsarIGTF
        '
        Me.ckUsarIGTF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckUsarIGTF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckUsarIGTF.ForeColor = System.Drawing.Color.Black
        Me.ckUsarIGTF.Location = New System.Drawing.Point(472, 12)
        Me.ckUsarIGTF.Name = "ckUsarIGTF"
        Me.ckUsarIGTF.Size = New System.Drawing.Size(115, 20)
        Me.ckUsarIGTF.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckUsarIGTF.TabIndex = 221
        Me.ckUsarIGTF.Text = "Usar Trans. IGTF"
        '
        'ckActTransaccionIGTF
        '
        Me.ckActTransaccionIGTF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckActTransaccionIGTF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckActTransaccionIGTF.Enabled = False
        Me.ckActTransaccionIGTF.ForeColor = System.Drawing.Color.Black
        Me.ckActTransaccionIGTF.Location = New System.Drawing.Point(472, 38)
        Me.ckActTransaccionIGTF.Name = "ckActTransaccionIGTF"
        Me.ckActTransaccionIGTF.Size = New System.Drawing.Size(209, 20)
        Me.ckActTransaccionIGTF.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckActTransaccionIGTF.TabIndex = 222
        Me.ckActTransaccionIGTF.Text = "Activar Tarjeta Transac. IGTF"
        '
        'cbTaxITGF
        '
        Me.cbTaxITGF.DisplayMember = "Text"
        Me.cbTaxITGF.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTaxITGF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaxITGF.Enabled = False
        Me.cbTaxITGF.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTaxITGF.ForeColor = System.Drawing.Color.Black
        Me.cbTaxITGF.FormattingEnabled = True
        Me.cbTaxITGF.ItemHeight = 17
        Me.cbTaxITGF.Location = New System.Drawing.Point(543, 64)
        Me.cbTaxITGF.Name = "cbTaxITGF"
        Me.cbTaxITGF.Size = New System.Drawing.Size(151, 23)
        Me.cbTaxITGF.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTaxITGF.TabIndex = 223
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(472, 64)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(65, 23)
        Me.LabelX1.TabIndex = 224
        Me.LabelX1.Text = "Impuesto:"
        '
        'FrmPanelMetodosPagos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 626)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.cbTaxITGF)
        Me.Controls.Add(Me.ckActTransaccionIGTF)
        Me.Controls.Add(Me.ckUsarIGTF)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.txTarj)
        Me.Controls.Add(Me.txCred)
        Me.Controls.Add(Me.txAdel)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.txImp)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.txCheque)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.txEfec)
        Me.Controls.Add(Me.btSendTarj)
        Me.Controls.Add(Me.btImpTarj)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.dgTARJ)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPanelMetodosPagos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Panel de Métodos de Pagos Fiscales"
        CType(Me.dgTARJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txTarj As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txCred As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txAdel As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txImp As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCheque As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txEfec As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btSendTarj As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btImpTarj As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dgTARJ As System.Windows.Forms.DataGridView
    Friend WithEvents ckUsarIGTF As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ckActTransaccionIGTF As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbTaxITGF As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
