<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAjusteIF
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
        Me.btAjuste = New DevComponents.DotNetBar.ButtonX()
        Me.cbTransaccion = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.lbBA = New DevComponents.DotNetBar.LabelX()
        Me.lbBB = New DevComponents.DotNetBar.LabelX()
        Me.lbBC = New DevComponents.DotNetBar.LabelX()
        Me.doFB = New DevComponents.Editors.DoubleInput()
        Me.doFA = New DevComponents.Editors.DoubleInput()
        Me.doFC = New DevComponents.Editors.DoubleInput()
        Me.doFE = New DevComponents.Editors.DoubleInput()
        Me.txNumeroF = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbTaxFC = New DevComponents.DotNetBar.LabelX()
        Me.lbTaxFB = New DevComponents.DotNetBar.LabelX()
        Me.lbTaxFA = New DevComponents.DotNetBar.LabelX()
        Me.lbTotal = New DevComponents.DotNetBar.LabelX()
        Me.lbNumeroP = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.txCliente = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.doFIGTF = New DevComponents.Editors.DoubleInput()
        Me.lbBIGTF = New DevComponents.DotNetBar.LabelX()
        Me.lbTaxFIGTF = New DevComponents.DotNetBar.LabelX()
        Me.doFP = New DevComponents.Editors.DoubleInput()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        CType(Me.doFB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.doFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.doFC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.doFE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.doFIGTF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.doFP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btAjuste
        '
        Me.btAjuste.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btAjuste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuste.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btAjuste.Location = New System.Drawing.Point(246, 285)
        Me.btAjuste.Name = "btAjuste"
        Me.btAjuste.Size = New System.Drawing.Size(109, 44)
        Me.btAjuste.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btAjuste.TabIndex = 9
        Me.btAjuste.Text = "Generar"
        '
        'cbTransaccion
        '
        Me.cbTransaccion.DisplayMember = "Text"
        Me.cbTransaccion.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTransaccion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTransaccion.ForeColor = System.Drawing.Color.Black
        Me.cbTransaccion.FormattingEnabled = True
        Me.cbTransaccion.ItemHeight = 16
        Me.cbTransaccion.Location = New System.Drawing.Point(95, 27)
        Me.cbTransaccion.Name = "cbTransaccion"
        Me.cbTransaccion.Size = New System.Drawing.Size(147, 22)
        Me.cbTransaccion.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbTransaccion.TabIndex = 0
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.ForeColor = System.Drawing.Color.Black
        Me.label.Location = New System.Drawing.Point(12, 83)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(66, 23)
        Me.label.TabIndex = 79
        Me.label.Text = "Aumento"
        '
        'lbBA
        '
        Me.lbBA.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbBA.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbBA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbBA.ForeColor = System.Drawing.Color.Black
        Me.lbBA.Location = New System.Drawing.Point(12, 138)
        Me.lbBA.Name = "lbBA"
        Me.lbBA.Size = New System.Drawing.Size(74, 23)
        Me.lbBA.TabIndex = 79
        Me.lbBA.Text = "Base Imp A"
        '
        'lbBB
        '
        Me.lbBB.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbBB.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbBB.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbBB.ForeColor = System.Drawing.Color.Black
        Me.lbBB.Location = New System.Drawing.Point(12, 166)
        Me.lbBB.Name = "lbBB"
        Me.lbBB.Size = New System.Drawing.Size(74, 23)
        Me.lbBB.TabIndex = 79
        Me.lbBB.Text = "Base Imp B"
        '
        'lbBC
        '
        Me.lbBC.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbBC.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbBC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbBC.ForeColor = System.Drawing.Color.Black
        Me.lbBC.Location = New System.Drawing.Point(12, 194)
        Me.lbBC.Name = "lbBC"
        Me.lbBC.Size = New System.Drawing.Size(74, 23)
        Me.lbBC.TabIndex = 79
        Me.lbBC.Text = "Base Imp C"
        '
        'doFB
        '
        Me.doFB.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.doFB.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.doFB.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.doFB.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.doFB.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.doFB.ForeColor = System.Drawing.Color.Black
        Me.doFB.Increment = 1.0R
        Me.doFB.Location = New System.Drawing.Point(96, 166)
        Me.doFB.MaxValue = 1.0E+17R
        Me.doFB.MinValue = 0R
        Me.doFB.Name = "doFB"
        Me.doFB.Size = New System.Drawing.Size(102, 22)
        Me.doFB.TabIndex = 5
        '
        'doFA
        '
        Me.doFA.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.doFA.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.doFA.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.doFA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.doFA.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.doFA.ForeColor = System.Drawing.Color.Black
        Me.doFA.Increment = 1.0R
        Me.doFA.Location = New System.Drawing.Point(95, 138)
        Me.doFA.MaxValue = 1.0E+17R
        Me.doFA.MinValue = 0R
        Me.doFA.Name = "doFA"
        Me.doFA.Size = New System.Drawing.Size(103, 22)
        Me.doFA.TabIndex = 4
        '
        'doFC
        '
        Me.doFC.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.doFC.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.doFC.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.doFC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.doFC.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.doFC.ForeColor = System.Drawing.Color.Black
        Me.doFC.Increment = 1.0R
        Me.doFC.Location = New System.Drawing.Point(95, 194)
        Me.doFC.MaxValue = 1.0E+17R
        Me.doFC.MinValue = 0R
        Me.doFC.Name = "doFC"
        Me.doFC.Size = New System.Drawing.Size(102, 22)
        Me.doFC.TabIndex = 6
        '
        'doFE
        '
        Me.doFE.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.doFE.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.doFE.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.doFE.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.doFE.ForeColor = System.Drawing.Color.Black
        Me.doFE.Increment = 1.0R
        Me.doFE.Location = New System.Drawing.Point(95, 83)
        Me.doFE.MaxValue = 1.0E+17R
        Me.doFE.MinValue = 0R
        Me.doFE.Name = "doFE"
        Me.doFE.Size = New System.Drawing.Size(103, 22)
        Me.doFE.TabIndex = 2
        '
        'txNumeroF
        '
        Me.txNumeroF.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txNumeroF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txNumeroF.Border.Class = "TextBoxBorder"
        Me.txNumeroF.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txNumeroF.DisabledBackColor = System.Drawing.Color.White
        Me.txNumeroF.ForeColor = System.Drawing.Color.Black
        Me.txNumeroF.Location = New System.Drawing.Point(96, 250)
        Me.txNumeroF.MaxLength = 10
        Me.txNumeroF.Name = "txNumeroF"
        Me.txNumeroF.Size = New System.Drawing.Size(148, 22)
        Me.txNumeroF.TabIndex = 8
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 250)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(66, 23)
        Me.LabelX1.TabIndex = 80
        Me.LabelX1.Text = "Nro de Factura"
        '
        'lbTaxFC
        '
        Me.lbTaxFC.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbTaxFC.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTaxFC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTaxFC.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxFC.ForeColor = System.Drawing.Color.Black
        Me.lbTaxFC.Location = New System.Drawing.Point(214, 194)
        Me.lbTaxFC.Name = "lbTaxFC"
        Me.lbTaxFC.Size = New System.Drawing.Size(141, 23)
        Me.lbTaxFC.TabIndex = 10007
        Me.lbTaxFC.Text = "0.00"
        '
        'lbTaxFB
        '
        Me.lbTaxFB.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbTaxFB.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTaxFB.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTaxFB.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxFB.ForeColor = System.Drawing.Color.Black
        Me.lbTaxFB.Location = New System.Drawing.Point(214, 166)
        Me.lbTaxFB.Name = "lbTaxFB"
        Me.lbTaxFB.Size = New System.Drawing.Size(141, 23)
        Me.lbTaxFB.TabIndex = 10006
        Me.lbTaxFB.Text = "0.00"
        '
        'lbTaxFA
        '
        Me.lbTaxFA.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbTaxFA.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTaxFA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTaxFA.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxFA.ForeColor = System.Drawing.Color.Black
        Me.lbTaxFA.Location = New System.Drawing.Point(214, 138)
        Me.lbTaxFA.Name = "lbTaxFA"
        Me.lbTaxFA.Size = New System.Drawing.Size(141, 23)
        Me.lbTaxFA.TabIndex = 10005
        Me.lbTaxFA.Text = "0.00"
        '
        'lbTotal
        '
        Me.lbTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbTotal.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotal.Font = New System.Drawing.Font("Arial Narrow", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.ForeColor = System.Drawing.Color.Black
        Me.lbTotal.Location = New System.Drawing.Point(59, 306)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(184, 23)
        Me.lbTotal.TabIndex = 10008
        Me.lbTotal.Text = "0.00"
        Me.lbTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbNumeroP
        '
        Me.lbNumeroP.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNumeroP.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumeroP.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroP.ForeColor = System.Drawing.Color.Black
        Me.lbNumeroP.Location = New System.Drawing.Point(12, -2)
        Me.lbNumeroP.Name = "lbNumeroP"
        Me.lbNumeroP.Size = New System.Drawing.Size(343, 23)
        Me.lbNumeroP.TabIndex = 10009
        Me.lbNumeroP.Text = "Numero Comprobante"
        Me.lbNumeroP.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(9, 306)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(77, 23)
        Me.LabelX2.TabIndex = 10008
        Me.LabelX2.Text = "Total"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(12, 55)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(66, 23)
        Me.LabelX3.TabIndex = 79
        Me.LabelX3.Text = "Codigo:"
        '
        'txCliente
        '
        Me.txCliente.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCliente.Border.Class = "TextBoxBorder"
        Me.txCliente.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCliente.DisabledBackColor = System.Drawing.Color.White
        Me.txCliente.ForeColor = System.Drawing.Color.Black
        Me.txCliente.Location = New System.Drawing.Point(95, 55)
        Me.txCliente.MaxLength = 20
        Me.txCliente.Name = "txCliente"
        Me.txCliente.Size = New System.Drawing.Size(148, 22)
        Me.txCliente.TabIndex = 1
        Me.txCliente.Text = "ajuste"
        '
        'doFIGTF
        '
        Me.doFIGTF.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.doFIGTF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.doFIGTF.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.doFIGTF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.doFIGTF.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.doFIGTF.ForeColor = System.Drawing.Color.Black
        Me.doFIGTF.Increment = 1.0R
        Me.doFIGTF.Location = New System.Drawing.Point(96, 223)
        Me.doFIGTF.MaxValue = 1.0E+17R
        Me.doFIGTF.MinValue = 0R
        Me.doFIGTF.Name = "doFIGTF"
        Me.doFIGTF.Size = New System.Drawing.Size(102, 22)
        Me.doFIGTF.TabIndex = 7
        '
        'lbBIGTF
        '
        Me.lbBIGTF.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbBIGTF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbBIGTF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbBIGTF.ForeColor = System.Drawing.Color.Black
        Me.lbBIGTF.Location = New System.Drawing.Point(12, 223)
        Me.lbBIGTF.Name = "lbBIGTF"
        Me.lbBIGTF.Size = New System.Drawing.Size(74, 23)
        Me.lbBIGTF.TabIndex = 10011
        Me.lbBIGTF.Text = "Base Imp F"
        '
        'lbTaxFIGTF
        '
        Me.lbTaxFIGTF.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbTaxFIGTF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTaxFIGTF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTaxFIGTF.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxFIGTF.ForeColor = System.Drawing.Color.Black
        Me.lbTaxFIGTF.Location = New System.Drawing.Point(214, 223)
        Me.lbTaxFIGTF.Name = "lbTaxFIGTF"
        Me.lbTaxFIGTF.Size = New System.Drawing.Size(141, 23)
        Me.lbTaxFIGTF.TabIndex = 10012
        Me.lbTaxFIGTF.Text = "0.00"
        '
        'doFP
        '
        Me.doFP.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.doFP.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.doFP.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.doFP.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.doFP.ForeColor = System.Drawing.Color.Black
        Me.doFP.Increment = 1.0R
        Me.doFP.Location = New System.Drawing.Point(95, 110)
        Me.doFP.MaxValue = 1.0E+17R
        Me.doFP.MinValue = 0R
        Me.doFP.Name = "doFP"
        Me.doFP.Size = New System.Drawing.Size(103, 22)
        Me.doFP.TabIndex = 3
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(12, 110)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(66, 23)
        Me.LabelX4.TabIndex = 10014
        Me.LabelX4.Text = "Sin Derecho a Credito"
        '
        'FrmAjusteIF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(367, 341)
        Me.Controls.Add(Me.doFP)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.lbTaxFIGTF)
        Me.Controls.Add(Me.lbBIGTF)
        Me.Controls.Add(Me.doFIGTF)
        Me.Controls.Add(Me.txCliente)
        Me.Controls.Add(Me.lbNumeroP)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.lbTotal)
        Me.Controls.Add(Me.lbTaxFC)
        Me.Controls.Add(Me.lbTaxFB)
        Me.Controls.Add(Me.lbTaxFA)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.txNumeroF)
        Me.Controls.Add(Me.doFE)
        Me.Controls.Add(Me.doFC)
        Me.Controls.Add(Me.doFB)
        Me.Controls.Add(Me.doFA)
        Me.Controls.Add(Me.cbTransaccion)
        Me.Controls.Add(Me.btAjuste)
        Me.Controls.Add(Me.lbBC)
        Me.Controls.Add(Me.lbBB)
        Me.Controls.Add(Me.lbBA)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.label)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAjusteIF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aumento"
        CType(Me.doFB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.doFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.doFC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.doFE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.doFIGTF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.doFP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btAjuste As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbTransaccion As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbBA As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbBB As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbBC As DevComponents.DotNetBar.LabelX
    Friend WithEvents doFB As DevComponents.Editors.DoubleInput
    Friend WithEvents doFA As DevComponents.Editors.DoubleInput
    Friend WithEvents doFC As DevComponents.Editors.DoubleInput
    Friend WithEvents doFE As DevComponents.Editors.DoubleInput
    Friend WithEvents txNumeroF As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTaxFC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTaxFB As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTaxFA As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNumeroP As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCliente As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents doFIGTF As DevComponents.Editors.DoubleInput
    Friend WithEvents lbBIGTF As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTaxFIGTF As DevComponents.DotNetBar.LabelX
    Friend WithEvents doFP As DevComponents.Editors.DoubleInput
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
End Class
