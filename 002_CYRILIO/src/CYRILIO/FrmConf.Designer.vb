Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConf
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
        Me.clientReportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.txDescrip = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BtAcep = New DevComponents.DotNetBar.ButtonX()
        Me.txDirec = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txid3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txSucu = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.cbCasa = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.cbPost = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.LBInfoBema = New DevComponents.DotNetBar.LabelX()
        Me.btCambio = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LicenseButton = New DevComponents.DotNetBar.ButtonX()
        Me.ReportTypeBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.TXUrl = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.TxUsua = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.TXPass = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.btMultiplicarFactorLibroVenta = New DevComponents.DotNetBar.ButtonX()
        Me.lbLibroIVA = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.lbLicencia = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'clientReportButton
        '
        Me.clientReportButton.Name = "clientReportButton"
        Me.clientReportButton.Text = "Descuentos de %"
        Me.clientReportButton.Tooltip = "Reporte de Clientes"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "Descuentos de %"
        Me.ButtonItem1.Tooltip = "Reporte de Clientes"
        '
        'txDescrip
        '
        Me.txDescrip.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txDescrip.Border.Class = "TextBoxBorder"
        Me.txDescrip.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txDescrip.DisabledBackColor = System.Drawing.Color.White
        Me.txDescrip.ForeColor = System.Drawing.Color.Black
        Me.txDescrip.Location = New System.Drawing.Point(77, 2)
        Me.txDescrip.MaxLength = 100
        Me.txDescrip.Name = "txDescrip"
        Me.txDescrip.Size = New System.Drawing.Size(336, 22)
        Me.txDescrip.TabIndex = 0
        '
        'BtAcep
        '
        Me.BtAcep.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BtAcep.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.BtAcep.Location = New System.Drawing.Point(338, 312)
        Me.BtAcep.Name = "BtAcep"
        Me.BtAcep.Size = New System.Drawing.Size(75, 23)
        Me.BtAcep.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.BtAcep.TabIndex = 11
        Me.BtAcep.Text = "Aceptar"
        '
        'txDirec
        '
        Me.txDirec.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txDirec.Border.Class = "TextBoxBorder"
        Me.txDirec.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txDirec.DisabledBackColor = System.Drawing.Color.White
        Me.txDirec.ForeColor = System.Drawing.Color.Black
        Me.txDirec.Location = New System.Drawing.Point(77, 30)
        Me.txDirec.MaxLength = 120
        Me.txDirec.Name = "txDirec"
        Me.txDirec.Size = New System.Drawing.Size(336, 22)
        Me.txDirec.TabIndex = 1
        '
        'txid3
        '
        Me.txid3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txid3.Border.Class = "TextBoxBorder"
        Me.txid3.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txid3.DisabledBackColor = System.Drawing.Color.White
        Me.txid3.ForeColor = System.Drawing.Color.Black
        Me.txid3.Location = New System.Drawing.Point(78, 58)
        Me.txid3.MaxLength = 13
        Me.txid3.Name = "txid3"
        Me.txid3.Size = New System.Drawing.Size(109, 22)
        Me.txid3.TabIndex = 2
        '
        'txSucu
        '
        Me.txSucu.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txSucu.Border.Class = "TextBoxBorder"
        Me.txSucu.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txSucu.DisabledBackColor = System.Drawing.Color.White
        Me.txSucu.ForeColor = System.Drawing.Color.Black
        Me.txSucu.Location = New System.Drawing.Point(78, 145)
        Me.txSucu.MaxLength = 20
        Me.txSucu.Name = "txSucu"
        Me.txSucu.Size = New System.Drawing.Size(74, 22)
        Me.txSucu.TabIndex = 7
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(6, 2)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(65, 23)
        Me.LabelX5.TabIndex = 67
        Me.LabelX5.Text = "Descripción:"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(6, 30)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(65, 23)
        Me.LabelX1.TabIndex = 68
        Me.LabelX1.Text = "Dirección:"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(6, 58)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(65, 23)
        Me.LabelX2.TabIndex = 69
        Me.LabelX2.Text = "Ident. RIF:"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(6, 145)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(65, 23)
        Me.LabelX3.TabIndex = 70
        Me.LabelX3.Text = "Sucursal:"
        '
        'cbCasa
        '
        Me.cbCasa.DisplayMember = "Text"
        Me.cbCasa.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbCasa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCasa.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCasa.ForeColor = System.Drawing.Color.Black
        Me.cbCasa.FormattingEnabled = True
        Me.cbCasa.ItemHeight = 17
        Me.cbCasa.Location = New System.Drawing.Point(78, 87)
        Me.cbCasa.Name = "cbCasa"
        Me.cbCasa.Size = New System.Drawing.Size(135, 23)
        Me.cbCasa.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.cbCasa.TabIndex = 3
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(6, 87)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(65, 23)
        Me.LabelX4.TabIndex = 72
        Me.LabelX4.Text = "Impreso:"
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(6, 116)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(65, 23)
        Me.LabelX6.TabIndex = 74
        Me.LabelX6.Text = "Puerto:"
        '
        'cbPost
        '
        Me.cbPost.DisplayMember = "Text"
        Me.cbPost.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbPost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPost.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPost.ForeColor = System.Drawing.Color.Black
        Me.cbPost.FormattingEnabled = True
        Me.cbPost.ItemHeight = 17
        Me.cbPost.Items.AddRange(New Object() {Me.ComboItem4, Me.ComboItem5, Me.ComboItem6})
        Me.cbPost.Location = New System.Drawing.Point(78, 116)
        Me.cbPost.Name = "cbPost"
        Me.cbPost.Size = New System.Drawing.Size(74, 23)
        Me.cbPost.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.cbPost.TabIndex = 4
        '
        'ComboItem4
        '
        Me.ComboItem4.Text = "Ninguna"
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "Bema (BF1000,BF2000,BF3000,PowerServiceB,Smile)"
        '
        'ComboItem6
        '
        Me.ComboItem6.Text = "COM3"
        '
        'LBInfoBema
        '
        Me.LBInfoBema.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LBInfoBema.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LBInfoBema.ForeColor = System.Drawing.Color.Black
        Me.LBInfoBema.Location = New System.Drawing.Point(158, 116)
        Me.LBInfoBema.Name = "LBInfoBema"
        Me.LBInfoBema.Size = New System.Drawing.Size(240, 23)
        Me.LBInfoBema.TabIndex = 75
        Me.LBInfoBema.Text = "* Puerta Fiscal asignada para versión económica Bema"
        Me.LBInfoBema.Visible = False
        '
        'btCambio
        '
        Me.btCambio.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btCambio.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btCambio.Location = New System.Drawing.Point(131, 256)
        Me.btCambio.Name = "btCambio"
        Me.btCambio.Size = New System.Drawing.Size(75, 23)
        Me.btCambio.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btCambio.TabIndex = 84
        Me.btCambio.Text = "Cambio S/N"
        '
        'LabelX11
        '
        Me.LabelX11.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.ForeColor = System.Drawing.Color.Black
        Me.LabelX11.Location = New System.Drawing.Point(158, 145)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(240, 23)
        Me.LabelX11.TabIndex = 85
        Me.LabelX11.Text = "* Identificador Único del Dispositivo Fiscal"
        '
        'LicenseButton
        '
        Me.LicenseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.LicenseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.LicenseButton.Location = New System.Drawing.Point(131, 312)
        Me.LicenseButton.Name = "LicenseButton"
        Me.LicenseButton.Size = New System.Drawing.Size(75, 23)
        Me.LicenseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LicenseButton.TabIndex = 86
        Me.LicenseButton.Text = "LIC"
        '
        'ReportTypeBox
        '
        Me.ReportTypeBox.DisplayMember = "Text"
        Me.ReportTypeBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ReportTypeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportTypeBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportTypeBox.ForeColor = System.Drawing.Color.Black
        Me.ReportTypeBox.FormattingEnabled = True
        Me.ReportTypeBox.ItemHeight = 17
        Me.ReportTypeBox.Items.AddRange(New Object() {Me.ComboItem11, Me.ComboItem10})
        Me.ReportTypeBox.Location = New System.Drawing.Point(513, 2)
        Me.ReportTypeBox.Name = "ReportTypeBox"
        Me.ReportTypeBox.Size = New System.Drawing.Size(110, 23)
        Me.ReportTypeBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ReportTypeBox.TabIndex = 6
        '
        'ComboItem11
        '
        Me.ComboItem11.Text = "Rigth"
        '
        'ComboItem10
        '
        Me.ComboItem10.Text = "Left"
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(442, 2)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(65, 23)
        Me.LabelX7.TabIndex = 77
        Me.LabelX7.Text = "Restaurant:"
        '
        'TXUrl
        '
        Me.TXUrl.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TXUrl.Border.Class = "TextBoxBorder"
        Me.TXUrl.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TXUrl.DisabledBackColor = System.Drawing.Color.White
        Me.TXUrl.ForeColor = System.Drawing.Color.Black
        Me.TXUrl.Location = New System.Drawing.Point(513, 34)
        Me.TXUrl.MaxLength = 120
        Me.TXUrl.Name = "TXUrl"
        Me.TXUrl.Size = New System.Drawing.Size(336, 22)
        Me.TXUrl.TabIndex = 8
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(442, 34)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(65, 23)
        Me.LabelX8.TabIndex = 79
        Me.LabelX8.Text = "Servidor:"
        '
        'TxUsua
        '
        Me.TxUsua.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxUsua.Border.Class = "TextBoxBorder"
        Me.TxUsua.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxUsua.DisabledBackColor = System.Drawing.Color.White
        Me.TxUsua.ForeColor = System.Drawing.Color.Black
        Me.TxUsua.Location = New System.Drawing.Point(513, 62)
        Me.TxUsua.MaxLength = 20
        Me.TxUsua.Name = "TxUsua"
        Me.TxUsua.Size = New System.Drawing.Size(109, 22)
        Me.TxUsua.TabIndex = 9
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(442, 62)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(65, 23)
        Me.LabelX9.TabIndex = 81
        Me.LabelX9.Text = "Usuario:"
        '
        'TXPass
        '
        Me.TXPass.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TXPass.Border.Class = "TextBoxBorder"
        Me.TXPass.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TXPass.DisabledBackColor = System.Drawing.Color.White
        Me.TXPass.ForeColor = System.Drawing.Color.Black
        Me.TXPass.Location = New System.Drawing.Point(513, 90)
        Me.TXPass.MaxLength = 20
        Me.TXPass.Name = "TXPass"
        Me.TXPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXPass.Size = New System.Drawing.Size(109, 22)
        Me.TXPass.TabIndex = 10
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(442, 89)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(65, 23)
        Me.LabelX10.TabIndex = 83
        Me.LabelX10.Text = "Clave:"
        '
        'btMultiplicarFactorLibroVenta
        '
        Me.btMultiplicarFactorLibroVenta.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btMultiplicarFactorLibroVenta.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btMultiplicarFactorLibroVenta.Location = New System.Drawing.Point(131, 198)
        Me.btMultiplicarFactorLibroVenta.Name = "btMultiplicarFactorLibroVenta"
        Me.btMultiplicarFactorLibroVenta.Size = New System.Drawing.Size(75, 23)
        Me.btMultiplicarFactorLibroVenta.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btMultiplicarFactorLibroVenta.TabIndex = 87
        Me.btMultiplicarFactorLibroVenta.Text = "*Lib=Lib*100"
        '
        'lbLibroIVA
        '
        Me.lbLibroIVA.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbLibroIVA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbLibroIVA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLibroIVA.ForeColor = System.Drawing.Color.Black
        Me.lbLibroIVA.Location = New System.Drawing.Point(6, 174)
        Me.lbLibroIVA.Name = "lbLibroIVA"
        Me.lbLibroIVA.Size = New System.Drawing.Size(216, 23)
        Me.lbLibroIVA.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.lbLibroIVA.TabIndex = 88
        Me.lbLibroIVA.Text = "Libro de Ventas IVA"
        '
        'LabelX12
        '
        Me.LabelX12.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX12.ForeColor = System.Drawing.Color.Black
        Me.LabelX12.Location = New System.Drawing.Point(6, 227)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(146, 23)
        Me.LabelX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX12.TabIndex = 89
        Me.LabelX12.Text = "Fiscal"
        '
        'lbLicencia
        '
        Me.lbLicencia.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbLicencia.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbLicencia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLicencia.ForeColor = System.Drawing.Color.Black
        Me.lbLicencia.Location = New System.Drawing.Point(6, 285)
        Me.lbLicencia.Name = "lbLicencia"
        Me.lbLicencia.Size = New System.Drawing.Size(200, 23)
        Me.lbLicencia.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.lbLicencia.TabIndex = 90
        Me.lbLicencia.Text = "Licencia"
        '
        'FrmConf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 343)
        Me.Controls.Add(Me.lbLicencia)
        Me.Controls.Add(Me.LabelX12)
        Me.Controls.Add(Me.btMultiplicarFactorLibroVenta)
        Me.Controls.Add(Me.lbLibroIVA)
        Me.Controls.Add(Me.LicenseButton)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.btCambio)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.TXPass)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.TxUsua)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.TXUrl)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.ReportTypeBox)
        Me.Controls.Add(Me.LBInfoBema)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.cbPost)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.cbCasa)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.txSucu)
        Me.Controls.Add(Me.txid3)
        Me.Controls.Add(Me.txDirec)
        Me.Controls.Add(Me.BtAcep)
        Me.Controls.Add(Me.txDescrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración / Parámetros"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents clientReportButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents txDescrip As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents BtAcep As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txDirec As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txid3 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txSucu As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbCasa As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbPost As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents LBInfoBema As DevComponents.DotNetBar.LabelX
    Friend WithEvents btCambio As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LicenseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ReportTypeBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem11 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem10 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TXUrl As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TxUsua As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TXPass As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btMultiplicarFactorLibroVenta As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbLibroIVA As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbLicencia As DevComponents.DotNetBar.LabelX

End Class
End Namespace
