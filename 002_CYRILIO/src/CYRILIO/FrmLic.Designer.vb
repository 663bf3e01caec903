Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLic))
        Me.lblLRegistro = New System.Windows.Forms.LinkLabel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.bttComprobar = New DevComponents.DotNetBar.ButtonX()
        Me.bttAceptar = New DevComponents.DotNetBar.ButtonX()
        Me.txtCodAC = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtKeyAC = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbDescrip = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLRegistro
        '
        Me.lblLRegistro.BackColor = System.Drawing.Color.White
        Me.lblLRegistro.ForeColor = System.Drawing.Color.Black
        Me.lblLRegistro.Location = New System.Drawing.Point(134, 184)
        Me.lblLRegistro.Name = "lblLRegistro"
        Me.lblLRegistro.Size = New System.Drawing.Size(450, 20)
        Me.lblLRegistro.TabIndex = 143
        Me.lblLRegistro.TabStop = True
        Me.lblLRegistro.Text = "Si no dispone de una Licencia de Software, podrá adquirirla en la web de QuataTra."
        Me.lblLRegistro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(134, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(450, 40)
        Me.Label5.TabIndex = 142
        Me.Label5.Text = "Una vez efectuado el pago correspondiente, Ud. recibirá un mensaje por email, con" & _
            " el Código de Activación " & _
            "de Clientes."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(134, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 141
        Me.Label4.Text = "Programa al cliente."
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(134, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(450, 40)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Para Comercializar esta programa Ud. debe obtener un Código de Activación de Clie" & _
            "ntes que contiene la versión gratuíta."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(134, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 13)
        Me.Label2.TabIndex = 139
        Me.Label2.Text = "Programa de OffLine"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(134, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(450, 20)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Actualmente el licenciatario Lic. Código: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ForeColor = System.Drawing.Color.Black
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 102)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 137
        Me.PictureBox1.TabStop = False
        '
        'bttComprobar
        '
        Me.bttComprobar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bttComprobar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bttComprobar.Location = New System.Drawing.Point(420, 35)
        Me.bttComprobar.Name = "bttComprobar"
        Me.bttComprobar.Size = New System.Drawing.Size(75, 23)
        Me.bttComprobar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.bttComprobar.TabIndex = 3
        Me.bttComprobar.Text = "Validar"
        '
        'bttAceptar
        '
        Me.bttAceptar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bttAceptar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bttAceptar.Enabled = False
        Me.bttAceptar.Location = New System.Drawing.Point(420, 115)
        Me.bttAceptar.Name = "bttAceptar"
        Me.bttAceptar.Size = New System.Drawing.Size(75, 23)
        Me.bttAceptar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.bttAceptar.TabIndex = 5
        Me.bttAceptar.Text = "Validar"
        '
        'txtCodAC
        '
        Me.txtCodAC.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txtCodAC.Border.Class = "TextBoxBorder"
        Me.txtCodAC.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtCodAC.DisabledBackColor = System.Drawing.Color.White
        Me.txtCodAC.ForeColor = System.Drawing.Color.Black
        Me.txtCodAC.Location = New System.Drawing.Point(285, 36)
        Me.txtCodAC.MaxLength = 20
        Me.txtCodAC.Name = "txtCodAC"
        Me.txtCodAC.Size = New System.Drawing.Size(125, 22)
        Me.txtCodAC.TabIndex = 2
        '
        'txtKeyAC
        '
        Me.txtKeyAC.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txtKeyAC.Border.Class = "TextBoxBorder"
        Me.txtKeyAC.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtKeyAC.DisabledBackColor = System.Drawing.Color.White
        Me.txtKeyAC.Enabled = False
        Me.txtKeyAC.ForeColor = System.Drawing.Color.Black
        Me.txtKeyAC.Location = New System.Drawing.Point(285, 116)
        Me.txtKeyAC.MaxLength = 6
        Me.txtKeyAC.Name = "txtKeyAC"
        Me.txtKeyAC.Size = New System.Drawing.Size(125, 22)
        Me.txtKeyAC.TabIndex = 4
        '
        'lbDescrip
        '
        Me.lbDescrip.AutoSize = True
        Me.lbDescrip.BackColor = System.Drawing.Color.White
        Me.lbDescrip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescrip.ForeColor = System.Drawing.Color.Black
        Me.lbDescrip.Location = New System.Drawing.Point(141, 209)
        Me.lbDescrip.Name = "lbDescrip"
        Me.lbDescrip.Size = New System.Drawing.Size(55, 13)
        Me.lbDescrip.TabIndex = 144
        Me.lbDescrip.Text = "lbDescrip"
        '
        'FrmLic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 229)
        Me.Controls.Add(Me.txtKeyAC)
        Me.Controls.Add(Me.txtCodAC)
        Me.Controls.Add(Me.bttAceptar)
        Me.Controls.Add(Me.bttComprobar)
        Me.Controls.Add(Me.lblLRegistro)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbDescrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validar Clientes"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLRegistro As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents bttComprobar As DevComponents.DotNetBar.ButtonX
    Private WithEvents bttAceptar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtCodAC As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtKeyAC As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbDescrip As System.Windows.Forms.Label
End Class
End Namespace
