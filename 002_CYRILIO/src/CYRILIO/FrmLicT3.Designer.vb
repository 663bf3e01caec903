Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLicT3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLicT3))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.bttComprobar = New DevComponents.DotNetBar.ButtonX()
        Me.lbDescrip = New System.Windows.Forms.Label()
        Me.lblEmpre = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txID = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txEmpre = New DevComponents.DotNetBar.Controls.TextBoxX()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font(My.Resources.fmt2, 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(134, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(346, 20)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "DATOS PARA LA LICENCIA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ForeColor = System.Drawing.Color.Black
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 102)
        Me.PictureBox1.TabIndex = 137
        Me.PictureBox1.TabStop = False
        '
        'bttComprobar
        '
        Me.bttComprobar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bttComprobar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bttComprobar.Location = New System.Drawing.Point(418, 96)
        Me.bttComprobar.Name = "bttComprobar"
        Me.bttComprobar.Size = New System.Drawing.Size(75, 23)
        Me.bttComprobar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bttComprobar.TabIndex = 3
        Me.bttComprobar.Text = "Ingresar"
        '
        'lbDescrip
        '
        Me.lbDescrip.AutoSize = True
        Me.lbDescrip.BackColor = System.Drawing.Color.White
        Me.lbDescrip.Font = New System.Drawing.Font(My.Resources.fmt2, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescrip.ForeColor = System.Drawing.Color.Black
        Me.lbDescrip.Location = New System.Drawing.Point(292, 43)
        Me.lbDescrip.Name = "lbDescrip"
        Me.lbDescrip.Size = New System.Drawing.Size(55, 13)
        Me.lbDescrip.TabIndex = 144
        Me.lbDescrip.Text = "lbDescrip"
        '
        'lblEmpre
        '
        Me.lblEmpre.AutoSize = True
        Me.lblEmpre.BackColor = System.Drawing.Color.White
        Me.lblEmpre.Font = New System.Drawing.Font(My.Resources.fmt2, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpre.ForeColor = System.Drawing.Color.Black
        Me.lblEmpre.Location = New System.Drawing.Point(134, 44)
        Me.lblEmpre.Name = "lblEmpre"
        Me.lblEmpre.Size = New System.Drawing.Size(50, 13)
        Me.lblEmpre.TabIndex = 145
        Me.lblEmpre.Text = "Empresa"
        Me.lblEmpre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.BackColor = System.Drawing.Color.White
        Me.lblID.Font = New System.Drawing.Font(My.Resources.fmt2, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.ForeColor = System.Drawing.Color.Black
        Me.lblID.Location = New System.Drawing.Point(134, 70)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(51, 13)
        Me.lblID.TabIndex = 146
        Me.lblID.Text = "ID Máquina"
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txID
        '
        Me.txID.BackColor = System.Drawing.Color.White
        Me.txID.Border.Class = "TextBoxBorder"
        Me.txID.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txID.DisabledBackColor = System.Drawing.Color.White
        Me.txID.ForeColor = System.Drawing.Color.Black
        Me.txID.Location = New System.Drawing.Point(209, 65)
        Me.txID.MaxLength = 20
        Me.txID.Name = "txID"
        Me.txID.Size = New System.Drawing.Size(125, 22)
        Me.txID.TabIndex = 1
        '
        'txEmpre
        '
        Me.txEmpre.BackColor = System.Drawing.Color.White
        Me.txEmpre.Border.Class = "TextBoxBorder"
        Me.txEmpre.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txEmpre.DisabledBackColor = System.Drawing.Color.White
        Me.txEmpre.ForeColor = System.Drawing.Color.Black
        Me.txEmpre.Location = New System.Drawing.Point(209, 37)
        Me.txEmpre.MaxLength = 120
        Me.txEmpre.Name = "txEmpre"
        Me.txEmpre.Size = New System.Drawing.Size(284, 22)
        Me.txEmpre.TabIndex = 0
        '
        'FrmLicT3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 126)
        Me.Controls.Add(Me.txEmpre)
        Me.Controls.Add(Me.txID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.lblEmpre)
        Me.Controls.Add(Me.bttComprobar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbDescrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(My.Resources.fmt2, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLicT3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licencia"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents bttComprobar As DevComponents.DotNetBar.ButtonX

    Friend WithEvents lbDescrip As System.Windows.Forms.Label
    Friend WithEvents lblEmpre As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txID As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txEmpre As DevComponents.DotNetBar.Controls.TextBoxX
End Class
End Namespace
