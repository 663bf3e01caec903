<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmClientes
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
        Me.txBuscar = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.dgvClientes = New System.Windows.Forms.DataGridView()
        Me.lbCodClie = New DevComponents.DotNetBar.LabelX()
        Me.lbDescrip = New DevComponents.DotNetBar.LabelX()
        Me.LabelX31 = New DevComponents.DotNetBar.LabelX()
        Me.txID3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.iiDigitoVerificador = New DevComponents.Editors.IntegerInput()
        Me.lbTipoClie = New DevComponents.DotNetBar.LabelX()
        Me.cbTipIdentificacion = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cbRegimen = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbRegimen = New DevComponents.DotNetBar.LabelX()
        Me.cbResponsabilidades = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbResponsabilidades = New DevComponents.DotNetBar.LabelX()
        Me.cbActEconomica = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbActEconomica = New DevComponents.DotNetBar.LabelX()
        Me.cbEstados = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbEstados = New DevComponents.DotNetBar.LabelX()
        Me.cbCiudad = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbCiudad = New DevComponents.DotNetBar.LabelX()
        Me.btActualizarCliente = New DevComponents.DotNetBar.ButtonX()
        Me.txZipCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.txEmail = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.txTelef = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.txDirec1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txDirec2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btRetenciones = New DevComponents.DotNetBar.ButtonX()
        Me.ckMonedaReferencial = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbTipoCli = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cbMunicipio = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbMunicipio = New DevComponents.DotNetBar.LabelX()
        Me.cbTipoID3 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbEmailFEL = New DevComponents.DotNetBar.LabelX()
        Me.txEmailFEL = New DevComponents.DotNetBar.Controls.TextBoxX()
        CType(Me.dgvClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiDigitoVerificador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txBuscar
        '
        Me.txBuscar.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txBuscar.Border.Class = "TextBoxBorder"
        Me.txBuscar.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txBuscar.DisabledBackColor = System.Drawing.Color.White
        Me.txBuscar.ForeColor = System.Drawing.Color.Black
        Me.txBuscar.Location = New System.Drawing.Point(12, 16)
        Me.txBuscar.MaxLength = 30
        Me.txBuscar.Name = "txBuscar"
        Me.txBuscar.Size = New System.Drawing.Size(418, 22)
        Me.txBuscar.TabIndex = 0
        Me.txBuscar.WatermarkText = "Nombre/Código/Correo Electrónico"
        '
        'dgvClientes
        '
        Me.dgvClientes.AllowUserToAddRows = False
        Me.dgvClientes.AllowUserToDeleteRows = False
        Me.dgvClientes.AllowUserToOrderColumns = True
        Me.dgvClientes.AllowUserToResizeColumns = False
        Me.dgvClientes.AllowUserToResizeRows = False
        Me.dgvClientes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvClientes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvClientes.BackgroundColor = System.Drawing.Color.White
        Me.dgvClientes.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvClientes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvClientes.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgvClientes.Location = New System.Drawing.Point(12, 45)
        Me.dgvClientes.MultiSelect = False
        Me.dgvClientes.Name = "dgvClientes"
        Me.dgvClientes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvClientes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClientes.Size = New System.Drawing.Size(418, 541)
        Me.dgvClientes.TabIndex = 46
        '
        'lbCodClie
        '
        Me.lbCodClie.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCodClie.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCodClie.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodClie.ForeColor = System.Drawing.Color.Black
        Me.lbCodClie.Location = New System.Drawing.Point(436, 16)
        Me.lbCodClie.Name = "lbCodClie"
        Me.lbCodClie.Size = New System.Drawing.Size(124, 23)
        Me.lbCodClie.TabIndex = 47
        Me.lbCodClie.Text = "lbCodClie"
        '
        'lbDescrip
        '
        Me.lbDescrip.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbDescrip.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDescrip.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescrip.ForeColor = System.Drawing.Color.Black
        Me.lbDescrip.Location = New System.Drawing.Point(436, 45)
        Me.lbDescrip.Name = "lbDescrip"
        Me.lbDescrip.Size = New System.Drawing.Size(426, 23)
        Me.lbDescrip.TabIndex = 48
        Me.lbDescrip.Text = "lbCodClie"
        '
        'LabelX31
        '
        Me.LabelX31.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX31.ForeColor = System.Drawing.Color.Black
        Me.LabelX31.Location = New System.Drawing.Point(436, 103)
        Me.LabelX31.Name = "LabelX31"
        Me.LabelX31.Size = New System.Drawing.Size(74, 23)
        Me.LabelX31.TabIndex = 57
        Me.LabelX31.Text = "N° Identificador"
        '
        'txID3
        '
        Me.txID3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txID3.Border.Class = "TextBoxBorder"
        Me.txID3.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txID3.DisabledBackColor = System.Drawing.Color.White
        Me.txID3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txID3.ForeColor = System.Drawing.Color.Black
        Me.txID3.Location = New System.Drawing.Point(566, 103)
        Me.txID3.MaxLength = 30
        Me.txID3.Name = "txID3"
        Me.txID3.Size = New System.Drawing.Size(150, 22)
        Me.txID3.TabIndex = 1
        '
        'iiDigitoVerificador
        '
        Me.iiDigitoVerificador.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiDigitoVerificador.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiDigitoVerificador.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiDigitoVerificador.FocusHighlightColor = System.Drawing.Color.White
        Me.iiDigitoVerificador.FocusHighlightEnabled = True
        Me.iiDigitoVerificador.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iiDigitoVerificador.ForeColor = System.Drawing.Color.Black
        Me.iiDigitoVerificador.Location = New System.Drawing.Point(722, 103)
        Me.iiDigitoVerificador.MaxValue = 9
        Me.iiDigitoVerificador.MinValue = -1
        Me.iiDigitoVerificador.Name = "iiDigitoVerificador"
        Me.iiDigitoVerificador.Size = New System.Drawing.Size(30, 22)
        Me.iiDigitoVerificador.TabIndex = 2
        '
        'lbTipoClie
        '
        Me.lbTipoClie.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTipoClie.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTipoClie.ForeColor = System.Drawing.Color.Black
        Me.lbTipoClie.Location = New System.Drawing.Point(436, 74)
        Me.lbTipoClie.Name = "lbTipoClie"
        Me.lbTipoClie.Size = New System.Drawing.Size(114, 23)
        Me.lbTipoClie.TabIndex = 60
        Me.lbTipoClie.Text = "Tipo de Documento"
        '
        'cbTipIdentificacion
        '
        Me.cbTipIdentificacion.DisplayMember = "Text"
        Me.cbTipIdentificacion.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipIdentificacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipIdentificacion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipIdentificacion.ForeColor = System.Drawing.Color.Black
        Me.cbTipIdentificacion.FormattingEnabled = True
        Me.cbTipIdentificacion.ItemHeight = 16
        Me.cbTipIdentificacion.Location = New System.Drawing.Point(566, 74)
        Me.cbTipIdentificacion.Name = "cbTipIdentificacion"
        Me.cbTipIdentificacion.Size = New System.Drawing.Size(230, 22)
        Me.cbTipIdentificacion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTipIdentificacion.TabIndex = 0
        '
        'cbRegimen
        '
        Me.cbRegimen.DisplayMember = "Text"
        Me.cbRegimen.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRegimen.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRegimen.ForeColor = System.Drawing.Color.Black
        Me.cbRegimen.FormattingEnabled = True
        Me.cbRegimen.ItemHeight = 16
        Me.cbRegimen.Location = New System.Drawing.Point(566, 356)
        Me.cbRegimen.Name = "cbRegimen"
        Me.cbRegimen.Size = New System.Drawing.Size(200, 22)
        Me.cbRegimen.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbRegimen.TabIndex = 12
        '
        'lbRegimen
        '
        Me.lbRegimen.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbRegimen.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbRegimen.ForeColor = System.Drawing.Color.Black
        Me.lbRegimen.Location = New System.Drawing.Point(436, 356)
        Me.lbRegimen.Name = "lbRegimen"
        Me.lbRegimen.Size = New System.Drawing.Size(114, 23)
        Me.lbRegimen.TabIndex = 62
        Me.lbRegimen.Text = "Regimen"
        '
        'cbResponsabilidades
        '
        Me.cbResponsabilidades.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbResponsabilidades.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbResponsabilidades.DisplayMember = "Text"
        Me.cbResponsabilidades.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbResponsabilidades.DropDownWidth = 400
        Me.cbResponsabilidades.EnablePopupResize = False
        Me.cbResponsabilidades.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbResponsabilidades.ForeColor = System.Drawing.Color.Black
        Me.cbResponsabilidades.FormattingEnabled = True
        Me.cbResponsabilidades.IntegralHeight = False
        Me.cbResponsabilidades.ItemHeight = 14
        Me.cbResponsabilidades.Location = New System.Drawing.Point(566, 384)
        Me.cbResponsabilidades.Name = "cbResponsabilidades"
        Me.cbResponsabilidades.Size = New System.Drawing.Size(327, 20)
        Me.cbResponsabilidades.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbResponsabilidades.TabIndex = 13
        '
        'lbResponsabilidades
        '
        Me.lbResponsabilidades.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbResponsabilidades.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbResponsabilidades.ForeColor = System.Drawing.Color.Black
        Me.lbResponsabilidades.Location = New System.Drawing.Point(436, 383)
        Me.lbResponsabilidades.Name = "lbResponsabilidades"
        Me.lbResponsabilidades.Size = New System.Drawing.Size(114, 23)
        Me.lbResponsabilidades.TabIndex = 64
        Me.lbResponsabilidades.Text = "Responsabilidades"
        '
        'cbActEconomica
        '
        Me.cbActEconomica.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbActEconomica.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbActEconomica.DisplayMember = "Text"
        Me.cbActEconomica.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbActEconomica.DropDownWidth = 600
        Me.cbActEconomica.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbActEconomica.ForeColor = System.Drawing.Color.Black
        Me.cbActEconomica.FormattingEnabled = True
        Me.cbActEconomica.ItemHeight = 16
        Me.cbActEconomica.Location = New System.Drawing.Point(566, 410)
        Me.cbActEconomica.Name = "cbActEconomica"
        Me.cbActEconomica.Size = New System.Drawing.Size(327, 22)
        Me.cbActEconomica.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbActEconomica.TabIndex = 14
        '
        'lbActEconomica
        '
        Me.lbActEconomica.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbActEconomica.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbActEconomica.ForeColor = System.Drawing.Color.Black
        Me.lbActEconomica.Location = New System.Drawing.Point(436, 410)
        Me.lbActEconomica.Name = "lbActEconomica"
        Me.lbActEconomica.Size = New System.Drawing.Size(114, 23)
        Me.lbActEconomica.TabIndex = 66
        Me.lbActEconomica.Text = "Act. Económica"
        '
        'cbEstados
        '
        Me.cbEstados.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbEstados.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbEstados.DisplayMember = "Text"
        Me.cbEstados.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbEstados.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEstados.ForeColor = System.Drawing.Color.Black
        Me.cbEstados.FormattingEnabled = True
        Me.cbEstados.ItemHeight = 16
        Me.cbEstados.Location = New System.Drawing.Point(566, 187)
        Me.cbEstados.Name = "cbEstados"
        Me.cbEstados.Size = New System.Drawing.Size(296, 22)
        Me.cbEstados.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbEstados.TabIndex = 6
        '
        'lbEstados
        '
        Me.lbEstados.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbEstados.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEstados.ForeColor = System.Drawing.Color.Black
        Me.lbEstados.Location = New System.Drawing.Point(436, 187)
        Me.lbEstados.Name = "lbEstados"
        Me.lbEstados.Size = New System.Drawing.Size(114, 23)
        Me.lbEstados.TabIndex = 68
        Me.lbEstados.Text = "Estados/Prov."
        '
        'cbCiudad
        '
        Me.cbCiudad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCiudad.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCiudad.DisplayMember = "Text"
        Me.cbCiudad.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbCiudad.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCiudad.ForeColor = System.Drawing.Color.Black
        Me.cbCiudad.FormattingEnabled = True
        Me.cbCiudad.ItemHeight = 16
        Me.cbCiudad.Location = New System.Drawing.Point(566, 216)
        Me.cbCiudad.Name = "cbCiudad"
        Me.cbCiudad.Size = New System.Drawing.Size(296, 22)
        Me.cbCiudad.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbCiudad.TabIndex = 7
        '
        'lbCiudad
        '
        Me.lbCiudad.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCiudad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCiudad.ForeColor = System.Drawing.Color.Black
        Me.lbCiudad.Location = New System.Drawing.Point(436, 216)
        Me.lbCiudad.Name = "lbCiudad"
        Me.lbCiudad.Size = New System.Drawing.Size(114, 23)
        Me.lbCiudad.TabIndex = 71
        Me.lbCiudad.Text = "Ciudades"
        '
        'btActualizarCliente
        '
        Me.btActualizarCliente.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btActualizarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizarCliente.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btActualizarCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btActualizarCliente.Location = New System.Drawing.Point(749, 550)
        Me.btActualizarCliente.Name = "btActualizarCliente"
        Me.btActualizarCliente.Size = New System.Drawing.Size(144, 36)
        Me.btActualizarCliente.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btActualizarCliente.TabIndex = 16
        Me.btActualizarCliente.Text = "Actualizar Cliente"
        '
        'txZipCode
        '
        Me.txZipCode.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txZipCode.Border.Class = "TextBoxBorder"
        Me.txZipCode.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txZipCode.DisabledBackColor = System.Drawing.Color.White
        Me.txZipCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txZipCode.ForeColor = System.Drawing.Color.Black
        Me.txZipCode.Location = New System.Drawing.Point(566, 328)
        Me.txZipCode.MaxLength = 30
        Me.txZipCode.Name = "txZipCode"
        Me.txZipCode.Size = New System.Drawing.Size(108, 22)
        Me.txZipCode.TabIndex = 11
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(436, 328)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(114, 23)
        Me.LabelX7.TabIndex = 74
        Me.LabelX7.Text = "ZipCode"
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(436, 300)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(114, 23)
        Me.LabelX8.TabIndex = 76
        Me.LabelX8.Text = "Correo Electrónico"
        '
        'txEmail
        '
        Me.txEmail.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txEmail.Border.Class = "TextBoxBorder"
        Me.txEmail.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txEmail.DisabledBackColor = System.Drawing.Color.White
        Me.txEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txEmail.ForeColor = System.Drawing.Color.Black
        Me.txEmail.Location = New System.Drawing.Point(566, 300)
        Me.txEmail.MaxLength = 60
        Me.txEmail.Name = "txEmail"
        Me.txEmail.Size = New System.Drawing.Size(296, 22)
        Me.txEmail.TabIndex = 10
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(436, 272)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(114, 23)
        Me.LabelX9.TabIndex = 77
        Me.LabelX9.Text = "N° Telefónico"
        '
        'txTelef
        '
        Me.txTelef.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txTelef.Border.Class = "TextBoxBorder"
        Me.txTelef.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txTelef.DisabledBackColor = System.Drawing.Color.White
        Me.txTelef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTelef.ForeColor = System.Drawing.Color.Black
        Me.txTelef.Location = New System.Drawing.Point(566, 272)
        Me.txTelef.MaxLength = 20
        Me.txTelef.Name = "txTelef"
        Me.txTelef.Size = New System.Drawing.Size(218, 22)
        Me.txTelef.TabIndex = 9
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(436, 132)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(74, 23)
        Me.LabelX10.TabIndex = 78
        Me.LabelX10.Text = "Dirección 1"
        '
        'txDirec1
        '
        Me.txDirec1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txDirec1.Border.Class = "TextBoxBorder"
        Me.txDirec1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txDirec1.DisabledBackColor = System.Drawing.Color.White
        Me.txDirec1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDirec1.ForeColor = System.Drawing.Color.Black
        Me.txDirec1.Location = New System.Drawing.Point(566, 131)
        Me.txDirec1.MaxLength = 60
        Me.txDirec1.Name = "txDirec1"
        Me.txDirec1.Size = New System.Drawing.Size(296, 22)
        Me.txDirec1.TabIndex = 4
        '
        'txDirec2
        '
        Me.txDirec2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txDirec2.Border.Class = "TextBoxBorder"
        Me.txDirec2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txDirec2.DisabledBackColor = System.Drawing.Color.White
        Me.txDirec2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDirec2.ForeColor = System.Drawing.Color.Black
        Me.txDirec2.Location = New System.Drawing.Point(566, 159)
        Me.txDirec2.MaxLength = 60
        Me.txDirec2.Name = "txDirec2"
        Me.txDirec2.Size = New System.Drawing.Size(296, 22)
        Me.txDirec2.TabIndex = 5
        '
        'btRetenciones
        '
        Me.btRetenciones.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btRetenciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btRetenciones.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btRetenciones.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRetenciones.Location = New System.Drawing.Point(436, 550)
        Me.btRetenciones.Name = "btRetenciones"
        Me.btRetenciones.Size = New System.Drawing.Size(144, 36)
        Me.btRetenciones.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btRetenciones.TabIndex = 13
        Me.btRetenciones.Text = "Aplica Retenciones"
        '
        'ckMonedaReferencial
        '
        Me.ckMonedaReferencial.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckMonedaReferencial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckMonedaReferencial.ForeColor = System.Drawing.Color.Black
        Me.ckMonedaReferencial.Location = New System.Drawing.Point(566, 521)
        Me.ckMonedaReferencial.Name = "ckMonedaReferencial"
        Me.ckMonedaReferencial.Size = New System.Drawing.Size(134, 23)
        Me.ckMonedaReferencial.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckMonedaReferencial.TabIndex = 15
        Me.ckMonedaReferencial.Text = "Moneda Referencial"
        '
        'cbTipoCli
        '
        Me.cbTipoCli.DisplayMember = "Text"
        Me.cbTipoCli.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipoCli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoCli.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoCli.ForeColor = System.Drawing.Color.Black
        Me.cbTipoCli.FormattingEnabled = True
        Me.cbTipoCli.ItemHeight = 16
        Me.cbTipoCli.Location = New System.Drawing.Point(566, 74)
        Me.cbTipoCli.Name = "cbTipoCli"
        Me.cbTipoCli.Size = New System.Drawing.Size(230, 22)
        Me.cbTipoCli.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTipoCli.TabIndex = 0
        Me.cbTipoCli.Visible = False
        '
        'cbMunicipio
        '
        Me.cbMunicipio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbMunicipio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbMunicipio.DisplayMember = "Text"
        Me.cbMunicipio.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbMunicipio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMunicipio.ForeColor = System.Drawing.Color.Black
        Me.cbMunicipio.FormattingEnabled = True
        Me.cbMunicipio.ItemHeight = 16
        Me.cbMunicipio.Location = New System.Drawing.Point(566, 244)
        Me.cbMunicipio.Name = "cbMunicipio"
        Me.cbMunicipio.Size = New System.Drawing.Size(296, 22)
        Me.cbMunicipio.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbMunicipio.TabIndex = 8
        '
        'lbMunicipio
        '
        Me.lbMunicipio.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbMunicipio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMunicipio.ForeColor = System.Drawing.Color.Black
        Me.lbMunicipio.Location = New System.Drawing.Point(436, 244)
        Me.lbMunicipio.Name = "lbMunicipio"
        Me.lbMunicipio.Size = New System.Drawing.Size(114, 23)
        Me.lbMunicipio.TabIndex = 151
        Me.lbMunicipio.Text = "Municipio"
        '
        'cbTipoID3
        '
        Me.cbTipoID3.DisplayMember = "Text"
        Me.cbTipoID3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipoID3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoID3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoID3.ForeColor = System.Drawing.Color.Black
        Me.cbTipoID3.FormattingEnabled = True
        Me.cbTipoID3.ItemHeight = 16
        Me.cbTipoID3.Location = New System.Drawing.Point(758, 103)
        Me.cbTipoID3.Name = "cbTipoID3"
        Me.cbTipoID3.Size = New System.Drawing.Size(104, 22)
        Me.cbTipoID3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTipoID3.TabIndex = 3
        '
        'lbEmailFEL
        '
        Me.lbEmailFEL.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbEmailFEL.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEmailFEL.ForeColor = System.Drawing.Color.Black
        Me.lbEmailFEL.Location = New System.Drawing.Point(436, 435)
        Me.lbEmailFEL.Name = "lbEmailFEL"
        Me.lbEmailFEL.Size = New System.Drawing.Size(114, 23)
        Me.lbEmailFEL.TabIndex = 152
        Me.lbEmailFEL.Text = "Correo para FEL:"
        '
        'txEmailFEL
        '
        Me.txEmailFEL.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txEmailFEL.Border.Class = "TextBoxBorder"
        Me.txEmailFEL.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txEmailFEL.DisabledBackColor = System.Drawing.Color.White
        Me.txEmailFEL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txEmailFEL.ForeColor = System.Drawing.Color.Black
        Me.txEmailFEL.Location = New System.Drawing.Point(566, 438)
        Me.txEmailFEL.MaxLength = 300
        Me.txEmailFEL.Multiline = True
        Me.txEmailFEL.Name = "txEmailFEL"
        Me.txEmailFEL.Size = New System.Drawing.Size(327, 77)
        Me.txEmailFEL.TabIndex = 153
        '
        'FrmClientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(905, 592)
        Me.Controls.Add(Me.txEmailFEL)
        Me.Controls.Add(Me.lbEmailFEL)
        Me.Controls.Add(Me.cbTipoID3)
        Me.Controls.Add(Me.lbMunicipio)
        Me.Controls.Add(Me.cbMunicipio)
        Me.Controls.Add(Me.ckMonedaReferencial)
        Me.Controls.Add(Me.btRetenciones)
        Me.Controls.Add(Me.txDirec2)
        Me.Controls.Add(Me.txDirec1)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.txTelef)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.txEmail)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.txZipCode)
        Me.Controls.Add(Me.btActualizarCliente)
        Me.Controls.Add(Me.lbCiudad)
        Me.Controls.Add(Me.cbCiudad)
        Me.Controls.Add(Me.cbEstados)
        Me.Controls.Add(Me.lbEstados)
        Me.Controls.Add(Me.cbActEconomica)
        Me.Controls.Add(Me.lbActEconomica)
        Me.Controls.Add(Me.cbResponsabilidades)
        Me.Controls.Add(Me.lbResponsabilidades)
        Me.Controls.Add(Me.cbRegimen)
        Me.Controls.Add(Me.lbRegimen)
        Me.Controls.Add(Me.lbTipoClie)
        Me.Controls.Add(Me.iiDigitoVerificador)
        Me.Controls.Add(Me.txID3)
        Me.Controls.Add(Me.LabelX31)
        Me.Controls.Add(Me.txBuscar)
        Me.Controls.Add(Me.dgvClientes)
        Me.Controls.Add(Me.lbCodClie)
        Me.Controls.Add(Me.lbDescrip)
        Me.Controls.Add(Me.cbTipIdentificacion)
        Me.Controls.Add(Me.cbTipoCli)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ficha de Pacientes/Clientes"
        CType(Me.dgvClientes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiDigitoVerificador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txBuscar As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents dgvClientes As Windows.Forms.DataGridView
    Private WithEvents lbCodClie As DevComponents.DotNetBar.LabelX
    Private WithEvents lbDescrip As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX31 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txID3 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents iiDigitoVerificador As DevComponents.Editors.IntegerInput
    Private WithEvents lbTipoClie As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbTipIdentificacion As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cbRegimen As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents lbRegimen As DevComponents.DotNetBar.LabelX
    Private WithEvents lbResponsabilidades As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbActEconomica As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents lbActEconomica As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbEstados As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents lbEstados As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbCiudad As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents lbCiudad As DevComponents.DotNetBar.LabelX
    Private WithEvents btActualizarCliente As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txZipCode As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txEmail As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents cbResponsabilidades As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txTelef As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txDirec1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txDirec2 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents btRetenciones As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ckMonedaReferencial As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbTipoCli As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cbMunicipio As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents lbMunicipio As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbTipoID3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents lbEmailFEL As DevComponents.DotNetBar.LabelX
    Friend WithEvents txEmailFEL As DevComponents.DotNetBar.Controls.TextBoxX
End Class
