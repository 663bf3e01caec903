Partial Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.ckNoNotificarError = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.dgEstaciones = New System.Windows.Forms.DataGridView()
        Me.lblMaxItSt = New DevComponents.DotNetBar.LabelX()
        Me.intMaxItSt = New DevComponents.Editors.IntegerInput()
        Me.ckCorrel = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckDocHoy = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.listImp = New DevComponents.DotNetBar.ListBoxAdv()
        Me.lblImp = New DevComponents.DotNetBar.LabelX()
        Me.ckEstaView = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lbEstacion = New DevComponents.DotNetBar.LabelX()
        Me.cbPuertos = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.txEsta = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbPuerto = New DevComponents.DotNetBar.LabelX()
        Me.lbInfoBema = New DevComponents.DotNetBar.LabelX()
        Me.ckSupervisar = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckUpFirm = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btLicencia = New DevComponents.DotNetBar.ButtonX()
        Me.lbCredencial3 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btProbarNCredito = New DevComponents.DotNetBar.ButtonX()
        Me.btProbarFactura = New DevComponents.DotNetBar.ButtonX()
        Me.btCrearPruebas = New DevComponents.DotNetBar.ButtonX()
        Me.cbImpresoraWindows = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ckFacElecTesteo = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.cbPais = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbCredencial2 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btGuardar = New DevComponents.DotNetBar.ButtonX()
        Me.cbSASUCURSAL = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbImpresora = New DevComponents.DotNetBar.LabelX()
        Me.lbSucursal = New DevComponents.DotNetBar.LabelX()
        Me.lbInicial = New DevComponents.DotNetBar.LabelX()
        Me.lbFinal = New DevComponents.DotNetBar.LabelX()
        Me.lbProxima = New DevComponents.DotNetBar.LabelX()
        Me.lbPrefijo = New DevComponents.DotNetBar.LabelX()
        Me.txFacturaPrefijo = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.iiFacturaDesde = New DevComponents.Editors.IntegerInput()
        Me.iiFacturaProxima = New DevComponents.Editors.IntegerInput()
        Me.iiFacturaHasta = New DevComponents.Editors.IntegerInput()
        Me.txNCreditoPrefijo = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.iiNCreditoDesde = New DevComponents.Editors.IntegerInput()
        Me.iiNCreditoProxima = New DevComponents.Editors.IntegerInput()
        Me.iiNCreditoHasta = New DevComponents.Editors.IntegerInput()
        Me.lbFENCredito = New DevComponents.DotNetBar.LabelX()
        Me.lbFEFactura = New DevComponents.DotNetBar.LabelX()
        Me.cbProveedorFiscal = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbFEProveedor = New DevComponents.DotNetBar.LabelX()
        Me.lbCredencial1 = New DevComponents.DotNetBar.LabelX()
        Me.lbCredencial0 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCredencial0 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelExImpresoras = New DevComponents.DotNetBar.PanelEx()
        Me.ckReImpTransaccion = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckMultiplicarFactor = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.iiNroCopiasIF = New DevComponents.Editors.IntegerInput()
        Me.PanelExFactElectronica = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.iiDecimales = New DevComponents.Editors.IntegerInput()
        Me.PanelCredenciales = New DevComponents.DotNetBar.PanelEx()
        Me.lbCredencial14 = New DevComponents.DotNetBar.LabelX()
        Me.lbCredencial13 = New DevComponents.DotNetBar.LabelX()
        Me.lbCredencial12 = New DevComponents.DotNetBar.LabelX()
        Me.lbCredencial11 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial14 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCredencial13 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCredencial12 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCredencial11 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbCredencial10 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial10 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbCredencial9 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial9 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbCredencial8 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial8 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbCredencial7 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial7 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbCredencial4 = New DevComponents.DotNetBar.LabelX()
        Me.lbCredencial6 = New DevComponents.DotNetBar.LabelX()
        Me.txCredencial4 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCredencial6 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txCredencial5 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbCredencial5 = New DevComponents.DotNetBar.LabelX()
        Me.ckDetenerEnvioTransPendientes = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckNoVerificarEjecucionApp = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.cbRepresentacionGrafica = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.iiNroCopiasFE = New DevComponents.Editors.IntegerInput()
        Me.ckAjustarTransaccion = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PanelServicios = New DevComponents.DotNetBar.PanelEx()
        Me.lbServiciosInfo1 = New DevComponents.DotNetBar.LabelX()
        Me.btServicios10 = New DevComponents.DotNetBar.ButtonX()
        Me.btServicios00 = New DevComponents.DotNetBar.ButtonX()
        Me.btServicios01 = New DevComponents.DotNetBar.ButtonItem()
        Me.lbServiciosInfo = New DevComponents.DotNetBar.LabelX()
        Me.lbServicios5 = New DevComponents.DotNetBar.LabelX()
        Me.txServicios5 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txServicios4 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbServicios4 = New DevComponents.DotNetBar.LabelX()
        Me.cbFuentesDatos = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbServicios0 = New DevComponents.DotNetBar.LabelX()
        Me.lbServicios3 = New DevComponents.DotNetBar.LabelX()
        Me.lbFuente = New DevComponents.DotNetBar.LabelX()
        Me.txServicios0 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txServicios3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txServicios1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txServicios2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbServicios1 = New DevComponents.DotNetBar.LabelX()
        Me.lbServicios2 = New DevComponents.DotNetBar.LabelX()
        Me.ckUsarServicio = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckMontoVerdadero = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.llbGetManual = New System.Windows.Forms.LinkLabel()
        CType(Me.dgEstaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.intMaxItSt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiFacturaDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiFacturaProxima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiFacturaHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiNCreditoDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiNCreditoProxima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiNCreditoHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExImpresoras.SuspendLayout()
        CType(Me.iiNroCopiasIF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExFactElectronica.SuspendLayout()
        CType(Me.iiDecimales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCredenciales.SuspendLayout()
        CType(Me.iiNroCopiasFE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelServicios.SuspendLayout()
        Me.SuspendLayout()
        '
        'ckNoNotificarError
        '
        Me.ckNoNotificarError.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckNoNotificarError.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckNoNotificarError.ForeColor = System.Drawing.Color.Black
        Me.ckNoNotificarError.Location = New System.Drawing.Point(86, 70)
        Me.ckNoNotificarError.Name = "ckNoNotificarError"
        Me.ckNoNotificarError.Size = New System.Drawing.Size(318, 20)
        Me.ckNoNotificarError.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckNoNotificarError.TabIndex = 164
        Me.ckNoNotificarError.Text = "No Notificar errores no fiscales."
        '
        'dgEstaciones
        '
        Me.dgEstaciones.AllowUserToAddRows = False
        Me.dgEstaciones.AllowUserToDeleteRows = False
        Me.dgEstaciones.AllowUserToOrderColumns = True
        Me.dgEstaciones.AllowUserToResizeColumns = False
        Me.dgEstaciones.AllowUserToResizeRows = False
        Me.dgEstaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEstaciones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgEstaciones.BackgroundColor = System.Drawing.Color.White
        Me.dgEstaciones.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgEstaciones.ColumnHeadersHeight = 29
        Me.dgEstaciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgEstaciones.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgEstaciones.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgEstaciones.Location = New System.Drawing.Point(454, 119)
        Me.dgEstaciones.MultiSelect = False
        Me.dgEstaciones.Name = "dgEstaciones"
        Me.dgEstaciones.RowHeadersWidth = 51
        Me.dgEstaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgEstaciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgEstaciones.Size = New System.Drawing.Size(341, 464)
        Me.dgEstaciones.TabIndex = 156
        '
        'lblMaxItSt
        '
        Me.lblMaxItSt.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lblMaxItSt.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblMaxItSt.ForeColor = System.Drawing.Color.Black
        Me.lblMaxItSt.Location = New System.Drawing.Point(78, 103)
        Me.lblMaxItSt.Name = "lblMaxItSt"
        Me.lblMaxItSt.Size = New System.Drawing.Size(172, 23)
        Me.lblMaxItSt.TabIndex = 162
        Me.lblMaxItSt.Text = "Máximo items por emisión"
        '
        'intMaxItSt
        '
        Me.intMaxItSt.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.intMaxItSt.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.intMaxItSt.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.intMaxItSt.FocusHighlightColor = System.Drawing.Color.White
        Me.intMaxItSt.FocusHighlightEnabled = True
        Me.intMaxItSt.ForeColor = System.Drawing.Color.Black
        Me.intMaxItSt.Location = New System.Drawing.Point(255, 104)
        Me.intMaxItSt.MaxValue = 127
        Me.intMaxItSt.MinValue = 0
        Me.intMaxItSt.Name = "intMaxItSt"
        Me.intMaxItSt.Size = New System.Drawing.Size(27, 22)
        Me.intMaxItSt.TabIndex = 153
        Me.intMaxItSt.Value = 127
        Me.intMaxItSt.WatermarkText = "límite de transacciones para la estación de trabajo"
        '
        'ckCorrel
        '
        Me.ckCorrel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckCorrel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckCorrel.ForeColor = System.Drawing.Color.Black
        Me.ckCorrel.Location = New System.Drawing.Point(234, 53)
        Me.ckCorrel.Name = "ckCorrel"
        Me.ckCorrel.Size = New System.Drawing.Size(167, 23)
        Me.ckCorrel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckCorrel.TabIndex = 152
        Me.ckCorrel.Text = "Doc Independientes por Estación"
        '
        'ckDocHoy
        '
        Me.ckDocHoy.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckDocHoy.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckDocHoy.ForeColor = System.Drawing.Color.Black
        Me.ckDocHoy.Location = New System.Drawing.Point(77, 53)
        Me.ckDocHoy.Name = "ckDocHoy"
        Me.ckDocHoy.Size = New System.Drawing.Size(148, 23)
        Me.ckDocHoy.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckDocHoy.TabIndex = 151
        Me.ckDocHoy.Text = "Subir archivo del día actual"
        '
        'listImp
        '
        Me.listImp.AutoScroll = True
        Me.listImp.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.listImp.BackgroundStyle.Class = "ImagePanelBackground"
        Me.listImp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.listImp.CheckBoxesVisible = True
        Me.listImp.ContainerControlProcessDialogKey = True
        Me.listImp.DragDropSupport = True
        Me.listImp.ForeColor = System.Drawing.Color.Black
        Me.listImp.Location = New System.Drawing.Point(77, 170)
        Me.listImp.Name = "listImp"
        Me.listImp.SelectionMode = DevComponents.DotNetBar.eSelectionMode.None
        Me.listImp.Size = New System.Drawing.Size(359, 240)
        Me.listImp.TabIndex = 155
        Me.listImp.Text = "ListBoxAdv2"
        '
        'lblImp
        '
        Me.lblImp.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lblImp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblImp.ForeColor = System.Drawing.Color.Black
        Me.lblImp.Location = New System.Drawing.Point(8, 170)
        Me.lblImp.Name = "lblImp"
        Me.lblImp.Size = New System.Drawing.Size(65, 23)
        Me.lblImp.TabIndex = 161
        Me.lblImp.Text = "Impresoras"
        '
        'ckEstaView
        '
        Me.ckEstaView.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckEstaView.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckEstaView.ForeColor = System.Drawing.Color.Black
        Me.ckEstaView.Location = New System.Drawing.Point(285, 136)
        Me.ckEstaView.Name = "ckEstaView"
        Me.ckEstaView.Size = New System.Drawing.Size(83, 23)
        Me.ckEstaView.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckEstaView.TabIndex = 147
        Me.ckEstaView.Text = "Es estación"
        Me.ckEstaView.Visible = False
        '
        'lbEstacion
        '
        Me.lbEstacion.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbEstacion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEstacion.ForeColor = System.Drawing.Color.Black
        Me.lbEstacion.Location = New System.Drawing.Point(77, 136)
        Me.lbEstacion.Name = "lbEstacion"
        Me.lbEstacion.Size = New System.Drawing.Size(51, 23)
        Me.lbEstacion.TabIndex = 160
        Me.lbEstacion.Text = "Estacion"
        Me.lbEstacion.Visible = False
        '
        'cbPuertos
        '
        Me.cbPuertos.DisplayMember = "Text"
        Me.cbPuertos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbPuertos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPuertos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPuertos.ForeColor = System.Drawing.Color.Black
        Me.cbPuertos.FormattingEnabled = True
        Me.cbPuertos.ItemHeight = 17
        Me.cbPuertos.Location = New System.Drawing.Point(367, 41)
        Me.cbPuertos.Name = "cbPuertos"
        Me.cbPuertos.Size = New System.Drawing.Size(74, 23)
        Me.cbPuertos.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbPuertos.TabIndex = 2
        Me.cbPuertos.Visible = False
        '
        'txEsta
        '
        Me.txEsta.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txEsta.Border.Class = "TextBoxBorder"
        Me.txEsta.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txEsta.DisabledBackColor = System.Drawing.Color.White
        Me.txEsta.ForeColor = System.Drawing.Color.Black
        Me.txEsta.Location = New System.Drawing.Point(127, 136)
        Me.txEsta.MaxLength = 20
        Me.txEsta.Name = "txEsta"
        Me.txEsta.Size = New System.Drawing.Size(148, 22)
        Me.txEsta.TabIndex = 146
        Me.txEsta.Visible = False
        '
        'lbPuerto
        '
        Me.lbPuerto.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbPuerto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbPuerto.ForeColor = System.Drawing.Color.Black
        Me.lbPuerto.Location = New System.Drawing.Point(314, 41)
        Me.lbPuerto.Name = "lbPuerto"
        Me.lbPuerto.Size = New System.Drawing.Size(35, 23)
        Me.lbPuerto.TabIndex = 158
        Me.lbPuerto.Text = "Puerto"
        '
        'lbInfoBema
        '
        Me.lbInfoBema.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbInfoBema.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbInfoBema.ForeColor = System.Drawing.Color.Black
        Me.lbInfoBema.Location = New System.Drawing.Point(447, 41)
        Me.lbInfoBema.Name = "lbInfoBema"
        Me.lbInfoBema.Size = New System.Drawing.Size(240, 23)
        Me.lbInfoBema.TabIndex = 142
        Me.lbInfoBema.Text = "Indicar Nombre puerto (RAW) y Estación."
        Me.lbInfoBema.Visible = False
        '
        'ckSupervisar
        '
        Me.ckSupervisar.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckSupervisar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckSupervisar.ForeColor = System.Drawing.Color.Black
        Me.ckSupervisar.Location = New System.Drawing.Point(234, 28)
        Me.ckSupervisar.Name = "ckSupervisar"
        Me.ckSupervisar.Size = New System.Drawing.Size(151, 23)
        Me.ckSupervisar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckSupervisar.TabIndex = 3
        Me.ckSupervisar.Text = "Supervisar Impresoras"
        '
        'ckUpFirm
        '
        Me.ckUpFirm.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckUpFirm.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckUpFirm.ForeColor = System.Drawing.Color.Black
        Me.ckUpFirm.Location = New System.Drawing.Point(77, 28)
        Me.ckUpFirm.Name = "ckUpFirm"
        Me.ckUpFirm.Size = New System.Drawing.Size(122, 23)
        Me.ckUpFirm.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckUpFirm.TabIndex = 2
        Me.ckUpFirm.Text = "Subir firmware"
        '
        'btLicencia
        '
        Me.btLicencia.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btLicencia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btLicencia.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btLicencia.Location = New System.Drawing.Point(12, 592)
        Me.btLicencia.Name = "btLicencia"
        Me.btLicencia.Size = New System.Drawing.Size(100, 23)
        Me.btLicencia.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btLicencia.TabIndex = 165
        Me.btLicencia.Text = "ver / guardar licencia"
        Me.btLicencia.Visible = False
        '
        'lbCredencial3
        '
        Me.lbCredencial3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial3.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial3.Location = New System.Drawing.Point(8, 87)
        Me.lbCredencial3.Name = "lbCredencial3"
        Me.lbCredencial3.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial3.TabIndex = 202
        Me.lbCredencial3.Text = "Credencial 3"
        Me.lbCredencial3.Visible = False
        '
        'txCredencial3
        '
        Me.txCredencial3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial3.Border.Class = "TextBoxBorder"
        Me.txCredencial3.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial3.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial3.ForeColor = System.Drawing.Color.Black
        Me.txCredencial3.Location = New System.Drawing.Point(78, 87)
        Me.txCredencial3.MaxLength = 1000
        Me.txCredencial3.Name = "txCredencial3"
        Me.txCredencial3.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial3.TabIndex = 7
        Me.txCredencial3.Visible = False
        Me.txCredencial3.WatermarkText = "Entrada de Credencial 3"
        '
        'btProbarNCredito
        '
        Me.btProbarNCredito.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btProbarNCredito.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btProbarNCredito.Location = New System.Drawing.Point(239, 454)
        Me.btProbarNCredito.Name = "btProbarNCredito"
        Me.btProbarNCredito.Size = New System.Drawing.Size(152, 34)
        Me.btProbarNCredito.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btProbarNCredito.TabIndex = 25
        Me.btProbarNCredito.Text = "btProbarNCredito"
        Me.btProbarNCredito.Visible = False
        '
        'btProbarFactura
        '
        Me.btProbarFactura.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btProbarFactura.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btProbarFactura.Location = New System.Drawing.Point(79, 454)
        Me.btProbarFactura.Name = "btProbarFactura"
        Me.btProbarFactura.Size = New System.Drawing.Size(152, 34)
        Me.btProbarFactura.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btProbarFactura.TabIndex = 24
        Me.btProbarFactura.Text = "btProbarFactura"
        Me.btProbarFactura.Visible = False
        '
        'btCrearPruebas
        '
        Me.btCrearPruebas.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btCrearPruebas.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btCrearPruebas.Location = New System.Drawing.Point(5, 454)
        Me.btCrearPruebas.Name = "btCrearPruebas"
        Me.btCrearPruebas.Size = New System.Drawing.Size(69, 34)
        Me.btCrearPruebas.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btCrearPruebas.TabIndex = 23
        Me.btCrearPruebas.Text = "crear FE de prueba"
        Me.btCrearPruebas.Visible = False
        '
        'cbImpresoraWindows
        '
        Me.cbImpresoraWindows.DisplayMember = "Text"
        Me.cbImpresoraWindows.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbImpresoraWindows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbImpresoraWindows.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbImpresoraWindows.ForeColor = System.Drawing.Color.Black
        Me.cbImpresoraWindows.FormattingEnabled = True
        Me.cbImpresoraWindows.ItemHeight = 17
        Me.cbImpresoraWindows.Location = New System.Drawing.Point(78, 9)
        Me.cbImpresoraWindows.Name = "cbImpresoraWindows"
        Me.cbImpresoraWindows.Size = New System.Drawing.Size(240, 23)
        Me.cbImpresoraWindows.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbImpresoraWindows.TabIndex = 1
        '
        'ckFacElecTesteo
        '
        Me.ckFacElecTesteo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckFacElecTesteo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckFacElecTesteo.ForeColor = System.Drawing.Color.Black
        Me.ckFacElecTesteo.Location = New System.Drawing.Point(312, 41)
        Me.ckFacElecTesteo.Name = "ckFacElecTesteo"
        Me.ckFacElecTesteo.Size = New System.Drawing.Size(56, 23)
        Me.ckFacElecTesteo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckFacElecTesteo.TabIndex = 195
        Me.ckFacElecTesteo.Text = "Testeo"
        '
        'LabelX17
        '
        Me.LabelX17.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.ForeColor = System.Drawing.Color.Black
        Me.LabelX17.Location = New System.Drawing.Point(12, 12)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(65, 23)
        Me.LabelX17.TabIndex = 194
        Me.LabelX17.Text = "Pais"
        '
        'cbPais
        '
        Me.cbPais.DisplayMember = "Text"
        Me.cbPais.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbPais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPais.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPais.ForeColor = System.Drawing.Color.Black
        Me.cbPais.FormattingEnabled = True
        Me.cbPais.ItemHeight = 17
        Me.cbPais.Location = New System.Drawing.Point(84, 12)
        Me.cbPais.Name = "cbPais"
        Me.cbPais.Size = New System.Drawing.Size(172, 23)
        Me.cbPais.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbPais.TabIndex = 0
        '
        'lbCredencial2
        '
        Me.lbCredencial2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial2.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial2.Location = New System.Drawing.Point(8, 59)
        Me.lbCredencial2.Name = "lbCredencial2"
        Me.lbCredencial2.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial2.TabIndex = 193
        Me.lbCredencial2.Text = "Provision"
        Me.lbCredencial2.Visible = False
        '
        'txCredencial2
        '
        Me.txCredencial2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial2.Border.Class = "TextBoxBorder"
        Me.txCredencial2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial2.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial2.ForeColor = System.Drawing.Color.Black
        Me.txCredencial2.Location = New System.Drawing.Point(78, 59)
        Me.txCredencial2.MaxLength = 1000
        Me.txCredencial2.Name = "txCredencial2"
        Me.txCredencial2.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial2.TabIndex = 6
        Me.txCredencial2.Visible = False
        Me.txCredencial2.WatermarkText = "Provision"
        '
        'btGuardar
        '
        Me.btGuardar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGuardar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btGuardar.Location = New System.Drawing.Point(720, 589)
        Me.btGuardar.Name = "btGuardar"
        Me.btGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btGuardar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btGuardar.TabIndex = 181
        Me.btGuardar.Text = "Guardar"
        '
        'cbSASUCURSAL
        '
        Me.cbSASUCURSAL.DisplayMember = "Text"
        Me.cbSASUCURSAL.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbSASUCURSAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSASUCURSAL.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSASUCURSAL.ForeColor = System.Drawing.Color.Black
        Me.cbSASUCURSAL.FormattingEnabled = True
        Me.cbSASUCURSAL.ItemHeight = 17
        Me.cbSASUCURSAL.Location = New System.Drawing.Point(367, 12)
        Me.cbSASUCURSAL.Name = "cbSASUCURSAL"
        Me.cbSASUCURSAL.Size = New System.Drawing.Size(338, 23)
        Me.cbSASUCURSAL.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbSASUCURSAL.TabIndex = 1
        '
        'lbImpresora
        '
        Me.lbImpresora.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbImpresora.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpresora.ForeColor = System.Drawing.Color.Black
        Me.lbImpresora.Location = New System.Drawing.Point(8, 9)
        Me.lbImpresora.Name = "lbImpresora"
        Me.lbImpresora.Size = New System.Drawing.Size(65, 23)
        Me.lbImpresora.TabIndex = 192
        Me.lbImpresora.Text = "Impresora"
        '
        'lbSucursal
        '
        Me.lbSucursal.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbSucursal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbSucursal.ForeColor = System.Drawing.Color.Black
        Me.lbSucursal.Location = New System.Drawing.Point(314, 12)
        Me.lbSucursal.Name = "lbSucursal"
        Me.lbSucursal.Size = New System.Drawing.Size(47, 23)
        Me.lbSucursal.TabIndex = 191
        Me.lbSucursal.Text = "Sucursal"
        '
        'lbInicial
        '
        Me.lbInicial.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbInicial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbInicial.ForeColor = System.Drawing.Color.Black
        Me.lbInicial.Location = New System.Drawing.Point(160, 379)
        Me.lbInicial.Name = "lbInicial"
        Me.lbInicial.Size = New System.Drawing.Size(65, 12)
        Me.lbInicial.TabIndex = 190
        Me.lbInicial.Text = "Inicial"
        '
        'lbFinal
        '
        Me.lbFinal.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFinal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFinal.ForeColor = System.Drawing.Color.Black
        Me.lbFinal.Location = New System.Drawing.Point(321, 379)
        Me.lbFinal.Name = "lbFinal"
        Me.lbFinal.Size = New System.Drawing.Size(65, 12)
        Me.lbFinal.TabIndex = 189
        Me.lbFinal.Text = "Final"
        '
        'lbProxima
        '
        Me.lbProxima.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbProxima.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbProxima.ForeColor = System.Drawing.Color.Black
        Me.lbProxima.Location = New System.Drawing.Point(239, 379)
        Me.lbProxima.Name = "lbProxima"
        Me.lbProxima.Size = New System.Drawing.Size(65, 12)
        Me.lbProxima.TabIndex = 188
        Me.lbProxima.Text = "Próxima"
        '
        'lbPrefijo
        '
        Me.lbPrefijo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbPrefijo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbPrefijo.ForeColor = System.Drawing.Color.Black
        Me.lbPrefijo.Location = New System.Drawing.Point(78, 379)
        Me.lbPrefijo.Name = "lbPrefijo"
        Me.lbPrefijo.Size = New System.Drawing.Size(65, 12)
        Me.lbPrefijo.TabIndex = 187
        Me.lbPrefijo.Text = "Prefijo"
        '
        'txFacturaPrefijo
        '
        Me.txFacturaPrefijo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txFacturaPrefijo.Border.Class = "TextBoxBorder"
        Me.txFacturaPrefijo.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txFacturaPrefijo.DisabledBackColor = System.Drawing.Color.White
        Me.txFacturaPrefijo.ForeColor = System.Drawing.Color.Black
        Me.txFacturaPrefijo.Location = New System.Drawing.Point(78, 394)
        Me.txFacturaPrefijo.MaxLength = 20
        Me.txFacturaPrefijo.Name = "txFacturaPrefijo"
        Me.txFacturaPrefijo.Size = New System.Drawing.Size(65, 22)
        Me.txFacturaPrefijo.TabIndex = 15
        '
        'iiFacturaDesde
        '
        Me.iiFacturaDesde.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiFacturaDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiFacturaDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiFacturaDesde.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiFacturaDesde.ForeColor = System.Drawing.Color.Black
        Me.iiFacturaDesde.Location = New System.Drawing.Point(160, 394)
        Me.iiFacturaDesde.MaxValue = 1000000000
        Me.iiFacturaDesde.MinValue = 1
        Me.iiFacturaDesde.Name = "iiFacturaDesde"
        Me.iiFacturaDesde.Size = New System.Drawing.Size(65, 22)
        Me.iiFacturaDesde.TabIndex = 16
        Me.iiFacturaDesde.Value = 1
        '
        'iiFacturaProxima
        '
        Me.iiFacturaProxima.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiFacturaProxima.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiFacturaProxima.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiFacturaProxima.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiFacturaProxima.ForeColor = System.Drawing.Color.Black
        Me.iiFacturaProxima.Location = New System.Drawing.Point(239, 394)
        Me.iiFacturaProxima.MaxValue = 1000000000
        Me.iiFacturaProxima.MinValue = 1
        Me.iiFacturaProxima.Name = "iiFacturaProxima"
        Me.iiFacturaProxima.Size = New System.Drawing.Size(65, 22)
        Me.iiFacturaProxima.TabIndex = 17
        Me.iiFacturaProxima.Value = 1
        '
        'iiFacturaHasta
        '
        Me.iiFacturaHasta.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiFacturaHasta.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiFacturaHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiFacturaHasta.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiFacturaHasta.ForeColor = System.Drawing.Color.Black
        Me.iiFacturaHasta.Location = New System.Drawing.Point(321, 394)
        Me.iiFacturaHasta.MaxValue = 1000000000
        Me.iiFacturaHasta.MinValue = 1
        Me.iiFacturaHasta.Name = "iiFacturaHasta"
        Me.iiFacturaHasta.Size = New System.Drawing.Size(65, 22)
        Me.iiFacturaHasta.TabIndex = 18
        Me.iiFacturaHasta.Value = 1
        '
        'txNCreditoPrefijo
        '
        Me.txNCreditoPrefijo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txNCreditoPrefijo.Border.Class = "TextBoxBorder"
        Me.txNCreditoPrefijo.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txNCreditoPrefijo.DisabledBackColor = System.Drawing.Color.White
        Me.txNCreditoPrefijo.ForeColor = System.Drawing.Color.Black
        Me.txNCreditoPrefijo.Location = New System.Drawing.Point(78, 422)
        Me.txNCreditoPrefijo.MaxLength = 20
        Me.txNCreditoPrefijo.Name = "txNCreditoPrefijo"
        Me.txNCreditoPrefijo.Size = New System.Drawing.Size(65, 22)
        Me.txNCreditoPrefijo.TabIndex = 19
        '
        'iiNCreditoDesde
        '
        Me.iiNCreditoDesde.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNCreditoDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNCreditoDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNCreditoDesde.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiNCreditoDesde.ForeColor = System.Drawing.Color.Black
        Me.iiNCreditoDesde.Location = New System.Drawing.Point(160, 422)
        Me.iiNCreditoDesde.MaxValue = 1000000000
        Me.iiNCreditoDesde.MinValue = 1
        Me.iiNCreditoDesde.Name = "iiNCreditoDesde"
        Me.iiNCreditoDesde.Size = New System.Drawing.Size(65, 22)
        Me.iiNCreditoDesde.TabIndex = 20
        Me.iiNCreditoDesde.Value = 1
        '
        'iiNCreditoProxima
        '
        Me.iiNCreditoProxima.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNCreditoProxima.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNCreditoProxima.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNCreditoProxima.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiNCreditoProxima.ForeColor = System.Drawing.Color.Black
        Me.iiNCreditoProxima.Location = New System.Drawing.Point(239, 422)
        Me.iiNCreditoProxima.MaxValue = 1000000000
        Me.iiNCreditoProxima.MinValue = 1
        Me.iiNCreditoProxima.Name = "iiNCreditoProxima"
        Me.iiNCreditoProxima.Size = New System.Drawing.Size(65, 22)
        Me.iiNCreditoProxima.TabIndex = 21
        Me.iiNCreditoProxima.Value = 1
        '
        'iiNCreditoHasta
        '
        Me.iiNCreditoHasta.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNCreditoHasta.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNCreditoHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNCreditoHasta.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiNCreditoHasta.ForeColor = System.Drawing.Color.Black
        Me.iiNCreditoHasta.Location = New System.Drawing.Point(321, 422)
        Me.iiNCreditoHasta.MaxValue = 1000000000
        Me.iiNCreditoHasta.MinValue = 1
        Me.iiNCreditoHasta.Name = "iiNCreditoHasta"
        Me.iiNCreditoHasta.Size = New System.Drawing.Size(65, 22)
        Me.iiNCreditoHasta.TabIndex = 22
        Me.iiNCreditoHasta.Value = 1
        '
        'lbFENCredito
        '
        Me.lbFENCredito.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFENCredito.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFENCredito.ForeColor = System.Drawing.Color.Black
        Me.lbFENCredito.Location = New System.Drawing.Point(9, 422)
        Me.lbFENCredito.Name = "lbFENCredito"
        Me.lbFENCredito.Size = New System.Drawing.Size(66, 23)
        Me.lbFENCredito.TabIndex = 185
        Me.lbFENCredito.Text = "FE Crédito:"
        '
        'lbFEFactura
        '
        Me.lbFEFactura.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFEFactura.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFEFactura.ForeColor = System.Drawing.Color.Black
        Me.lbFEFactura.Location = New System.Drawing.Point(9, 394)
        Me.lbFEFactura.Name = "lbFEFactura"
        Me.lbFEFactura.Size = New System.Drawing.Size(65, 23)
        Me.lbFEFactura.TabIndex = 186
        Me.lbFEFactura.Text = "FE Factura:"
        '
        'cbProveedorFiscal
        '
        Me.cbProveedorFiscal.DisplayMember = "Text"
        Me.cbProveedorFiscal.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbProveedorFiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProveedorFiscal.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbProveedorFiscal.ForeColor = System.Drawing.Color.Black
        Me.cbProveedorFiscal.FormattingEnabled = True
        Me.cbProveedorFiscal.ItemHeight = 17
        Me.cbProveedorFiscal.Location = New System.Drawing.Point(84, 41)
        Me.cbProveedorFiscal.Name = "cbProveedorFiscal"
        Me.cbProveedorFiscal.Size = New System.Drawing.Size(222, 23)
        Me.cbProveedorFiscal.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbProveedorFiscal.TabIndex = 1
        '
        'lbFEProveedor
        '
        Me.lbFEProveedor.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFEProveedor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFEProveedor.ForeColor = System.Drawing.Color.Black
        Me.lbFEProveedor.Location = New System.Drawing.Point(12, 41)
        Me.lbFEProveedor.Name = "lbFEProveedor"
        Me.lbFEProveedor.Size = New System.Drawing.Size(65, 23)
        Me.lbFEProveedor.TabIndex = 184
        Me.lbFEProveedor.Text = "Proveedor"
        '
        'lbCredencial1
        '
        Me.lbCredencial1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial1.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial1.Location = New System.Drawing.Point(8, 31)
        Me.lbCredencial1.Name = "lbCredencial1"
        Me.lbCredencial1.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial1.TabIndex = 183
        Me.lbCredencial1.Text = "Credencial 1"
        '
        'lbCredencial0
        '
        Me.lbCredencial0.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial0.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial0.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial0.Location = New System.Drawing.Point(8, 3)
        Me.lbCredencial0.Name = "lbCredencial0"
        Me.lbCredencial0.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial0.TabIndex = 182
        Me.lbCredencial0.Text = "Activación"
        '
        'txCredencial1
        '
        Me.txCredencial1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial1.Border.Class = "TextBoxBorder"
        Me.txCredencial1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial1.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial1.ForeColor = System.Drawing.Color.Black
        Me.txCredencial1.Location = New System.Drawing.Point(78, 31)
        Me.txCredencial1.MaxLength = 1000
        Me.txCredencial1.Name = "txCredencial1"
        Me.txCredencial1.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial1.TabIndex = 5
        Me.txCredencial1.WatermarkText = "Credencial 1"
        '
        'txCredencial0
        '
        Me.txCredencial0.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial0.Border.Class = "TextBoxBorder"
        Me.txCredencial0.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial0.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial0.ForeColor = System.Drawing.Color.Black
        Me.txCredencial0.Location = New System.Drawing.Point(78, 3)
        Me.txCredencial0.MaxLength = 1000
        Me.txCredencial0.Name = "txCredencial0"
        Me.txCredencial0.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial0.TabIndex = 4
        Me.txCredencial0.WatermarkText = "Activación"
        '
        'PanelExImpresoras
        '
        Me.PanelExImpresoras.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelExImpresoras.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelExImpresoras.Controls.Add(Me.ckReImpTransaccion)
        Me.PanelExImpresoras.Controls.Add(Me.ckMultiplicarFactor)
        Me.PanelExImpresoras.Controls.Add(Me.LabelX2)
        Me.PanelExImpresoras.Controls.Add(Me.iiNroCopiasIF)
        Me.PanelExImpresoras.Controls.Add(Me.listImp)
        Me.PanelExImpresoras.Controls.Add(Me.ckUpFirm)
        Me.PanelExImpresoras.Controls.Add(Me.ckSupervisar)
        Me.PanelExImpresoras.Controls.Add(Me.txEsta)
        Me.PanelExImpresoras.Controls.Add(Me.lblMaxItSt)
        Me.PanelExImpresoras.Controls.Add(Me.lbEstacion)
        Me.PanelExImpresoras.Controls.Add(Me.intMaxItSt)
        Me.PanelExImpresoras.Controls.Add(Me.ckEstaView)
        Me.PanelExImpresoras.Controls.Add(Me.ckCorrel)
        Me.PanelExImpresoras.Controls.Add(Me.lblImp)
        Me.PanelExImpresoras.Controls.Add(Me.ckDocHoy)
        Me.PanelExImpresoras.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelExImpresoras.Location = New System.Drawing.Point(9, 91)
        Me.PanelExImpresoras.Name = "PanelExImpresoras"
        Me.PanelExImpresoras.Size = New System.Drawing.Size(439, 495)
        '
        '
        '
        Me.PanelExImpresoras.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExImpresoras.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelExImpresoras.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExImpresoras.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExImpresoras.Style.GradientAngle = 90
        Me.PanelExImpresoras.TabIndex = 205
        '
        'ckReImpTransaccion
        '
        Me.ckReImpTransaccion.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckReImpTransaccion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckReImpTransaccion.ForeColor = System.Drawing.Color.Black
        Me.ckReImpTransaccion.Location = New System.Drawing.Point(77, 80)
        Me.ckReImpTransaccion.Name = "ckReImpTransaccion"
        Me.ckReImpTransaccion.Size = New System.Drawing.Size(148, 23)
        Me.ckReImpTransaccion.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckReImpTransaccion.TabIndex = 207
        Me.ckReImpTransaccion.Text = "Re imprimir si no existe"
        '
        'ckMultiplicarFactor
        '
        Me.ckMultiplicarFactor.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckMultiplicarFactor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckMultiplicarFactor.ForeColor = System.Drawing.Color.Black
        Me.ckMultiplicarFactor.Location = New System.Drawing.Point(234, 6)
        Me.ckMultiplicarFactor.Name = "ckMultiplicarFactor"
        Me.ckMultiplicarFactor.Size = New System.Drawing.Size(134, 23)
        Me.ckMultiplicarFactor.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckMultiplicarFactor.TabIndex = 1
        Me.ckMultiplicarFactor.Text = "Multiplicar por factor"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(77, 5)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(38, 23)
        Me.LabelX2.TabIndex = 206
        Me.LabelX2.Text = "Copias:"
        '
        'iiNroCopiasIF
        '
        Me.iiNroCopiasIF.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNroCopiasIF.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNroCopiasIF.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNroCopiasIF.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiNroCopiasIF.ForeColor = System.Drawing.Color.Black
        Me.iiNroCopiasIF.Location = New System.Drawing.Point(118, 5)
        Me.iiNroCopiasIF.MaxValue = 10
        Me.iiNroCopiasIF.MinValue = 0
        Me.iiNroCopiasIF.Name = "iiNroCopiasIF"
        Me.iiNroCopiasIF.Size = New System.Drawing.Size(26, 22)
        Me.iiNroCopiasIF.TabIndex = 0
        '
        'PanelExFactElectronica
        '
        Me.PanelExFactElectronica.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelExFactElectronica.AutoScroll = True
        Me.PanelExFactElectronica.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExFactElectronica.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelExFactElectronica.Controls.Add(Me.LabelX4)
        Me.PanelExFactElectronica.Controls.Add(Me.iiDecimales)
        Me.PanelExFactElectronica.Controls.Add(Me.PanelCredenciales)
        Me.PanelExFactElectronica.Controls.Add(Me.ckDetenerEnvioTransPendientes)
        Me.PanelExFactElectronica.Controls.Add(Me.ckNoVerificarEjecucionApp)
        Me.PanelExFactElectronica.Controls.Add(Me.LabelX3)
        Me.PanelExFactElectronica.Controls.Add(Me.cbRepresentacionGrafica)
        Me.PanelExFactElectronica.Controls.Add(Me.LabelX1)
        Me.PanelExFactElectronica.Controls.Add(Me.iiNroCopiasFE)
        Me.PanelExFactElectronica.Controls.Add(Me.ckAjustarTransaccion)
        Me.PanelExFactElectronica.Controls.Add(Me.cbImpresoraWindows)
        Me.PanelExFactElectronica.Controls.Add(Me.lbImpresora)
        Me.PanelExFactElectronica.Controls.Add(Me.lbFinal)
        Me.PanelExFactElectronica.Controls.Add(Me.btCrearPruebas)
        Me.PanelExFactElectronica.Controls.Add(Me.lbInicial)
        Me.PanelExFactElectronica.Controls.Add(Me.lbProxima)
        Me.PanelExFactElectronica.Controls.Add(Me.lbPrefijo)
        Me.PanelExFactElectronica.Controls.Add(Me.txFacturaPrefijo)
        Me.PanelExFactElectronica.Controls.Add(Me.btProbarNCredito)
        Me.PanelExFactElectronica.Controls.Add(Me.iiFacturaDesde)
        Me.PanelExFactElectronica.Controls.Add(Me.iiFacturaProxima)
        Me.PanelExFactElectronica.Controls.Add(Me.btProbarFactura)
        Me.PanelExFactElectronica.Controls.Add(Me.iiFacturaHasta)
        Me.PanelExFactElectronica.Controls.Add(Me.lbFEFactura)
        Me.PanelExFactElectronica.Controls.Add(Me.lbFENCredito)
        Me.PanelExFactElectronica.Controls.Add(Me.txNCreditoPrefijo)
        Me.PanelExFactElectronica.Controls.Add(Me.iiNCreditoDesde)
        Me.PanelExFactElectronica.Controls.Add(Me.iiNCreditoHasta)
        Me.PanelExFactElectronica.Controls.Add(Me.iiNCreditoProxima)
        Me.PanelExFactElectronica.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelExFactElectronica.Location = New System.Drawing.Point(9, 91)
        Me.PanelExFactElectronica.Name = "PanelExFactElectronica"
        Me.PanelExFactElectronica.Size = New System.Drawing.Size(439, 495)
        '
        '
        '
        Me.PanelExFactElectronica.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExFactElectronica.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelExFactElectronica.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExFactElectronica.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExFactElectronica.Style.GradientAngle = 90
        Me.PanelExFactElectronica.TabIndex = 209
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(305, 35)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(57, 23)
        Me.LabelX4.TabIndex = 227
        Me.LabelX4.Text = "Decimales"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'iiDecimales
        '
        Me.iiDecimales.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiDecimales.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiDecimales.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiDecimales.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiDecimales.ForeColor = System.Drawing.Color.Black
        Me.iiDecimales.Location = New System.Drawing.Point(370, 35)
        Me.iiDecimales.MaxValue = 4
        Me.iiDecimales.MinValue = 2
        Me.iiDecimales.Name = "iiDecimales"
        Me.iiDecimales.Size = New System.Drawing.Size(26, 22)
        Me.iiDecimales.TabIndex = 226
        Me.iiDecimales.Value = 2
        '
        'PanelCredenciales
        '
        Me.PanelCredenciales.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelCredenciales.AutoScroll = True
        Me.PanelCredenciales.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelCredenciales.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial14)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial13)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial12)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial11)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial14)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial13)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial12)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial11)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial10)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial10)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial9)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial0)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial9)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial2)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial1)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial8)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial2)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial8)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial1)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial7)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial3)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial7)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial3)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial0)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial4)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial6)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial4)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial6)
        Me.PanelCredenciales.Controls.Add(Me.txCredencial5)
        Me.PanelCredenciales.Controls.Add(Me.lbCredencial5)
        Me.PanelCredenciales.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelCredenciales.Location = New System.Drawing.Point(0, 65)
        Me.PanelCredenciales.Name = "PanelCredenciales"
        Me.PanelCredenciales.Size = New System.Drawing.Size(439, 225)
        '
        '
        '
        Me.PanelCredenciales.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelCredenciales.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelCredenciales.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelCredenciales.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelCredenciales.Style.GradientAngle = 90
        Me.PanelCredenciales.TabIndex = 222
        '
        'lbCredencial14
        '
        Me.lbCredencial14.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial14.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial14.Location = New System.Drawing.Point(8, 391)
        Me.lbCredencial14.Name = "lbCredencial14"
        Me.lbCredencial14.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial14.TabIndex = 222
        Me.lbCredencial14.Text = "Credencial 14"
        Me.lbCredencial14.Visible = False
        '
        'lbCredencial13
        '
        Me.lbCredencial13.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial13.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial13.Location = New System.Drawing.Point(8, 366)
        Me.lbCredencial13.Name = "lbCredencial13"
        Me.lbCredencial13.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial13.TabIndex = 222
        Me.lbCredencial13.Text = "Credencial 13"
        Me.lbCredencial13.Visible = False
        '
        'lbCredencial12
        '
        Me.lbCredencial12.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial12.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial12.Location = New System.Drawing.Point(8, 338)
        Me.lbCredencial12.Name = "lbCredencial12"
        Me.lbCredencial12.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial12.TabIndex = 222
        Me.lbCredencial12.Text = "Credencial 12"
        Me.lbCredencial12.Visible = False
        '
        'lbCredencial11
        '
        Me.lbCredencial11.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial11.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial11.Location = New System.Drawing.Point(8, 310)
        Me.lbCredencial11.Name = "lbCredencial11"
        Me.lbCredencial11.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial11.TabIndex = 222
        Me.lbCredencial11.Text = "Credencial 11"
        Me.lbCredencial11.Visible = False
        '
        'txCredencial14
        '
        Me.txCredencial14.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial14.Border.Class = "TextBoxBorder"
        Me.txCredencial14.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial14.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial14.ForeColor = System.Drawing.Color.Black
        Me.txCredencial14.Location = New System.Drawing.Point(78, 392)
        Me.txCredencial14.MaxLength = 1000
        Me.txCredencial14.Name = "txCredencial14"
        Me.txCredencial14.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial14.TabIndex = 18
        Me.txCredencial14.Visible = False
        Me.txCredencial14.WatermarkText = "Entrada de Credencial 14"
        '
        'txCredencial13
        '
        Me.txCredencial13.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial13.Border.Class = "TextBoxBorder"
        Me.txCredencial13.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial13.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial13.ForeColor = System.Drawing.Color.Black
        Me.txCredencial13.Location = New System.Drawing.Point(78, 367)
        Me.txCredencial13.MaxLength = 1000
        Me.txCredencial13.Name = "txCredencial13"
        Me.txCredencial13.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial13.TabIndex = 17
        Me.txCredencial13.Visible = False
        Me.txCredencial13.WatermarkText = "Entrada de Credencial 14"
        '
        'txCredencial12
        '
        Me.txCredencial12.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial12.Border.Class = "TextBoxBorder"
        Me.txCredencial12.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial12.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial12.ForeColor = System.Drawing.Color.Black
        Me.txCredencial12.Location = New System.Drawing.Point(78, 339)
        Me.txCredencial12.MaxLength = 1000
        Me.txCredencial12.Name = "txCredencial12"
        Me.txCredencial12.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial12.TabIndex = 16
        Me.txCredencial12.Visible = False
        Me.txCredencial12.WatermarkText = "Entrada de Credencial 14"
        '
        'txCredencial11
        '
        Me.txCredencial11.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial11.Border.Class = "TextBoxBorder"
        Me.txCredencial11.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial11.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial11.ForeColor = System.Drawing.Color.Black
        Me.txCredencial11.Location = New System.Drawing.Point(78, 311)
        Me.txCredencial11.MaxLength = 1000
        Me.txCredencial11.Name = "txCredencial11"
        Me.txCredencial11.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial11.TabIndex = 15
        Me.txCredencial11.Visible = False
        Me.txCredencial11.WatermarkText = "Entrada de Credencial 14"
        '
        'lbCredencial10
        '
        Me.lbCredencial10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial10.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial10.Location = New System.Drawing.Point(8, 283)
        Me.lbCredencial10.Name = "lbCredencial10"
        Me.lbCredencial10.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial10.TabIndex = 220
        Me.lbCredencial10.Text = "Credencial 10"
        Me.lbCredencial10.Visible = False
        '
        'txCredencial10
        '
        Me.txCredencial10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial10.Border.Class = "TextBoxBorder"
        Me.txCredencial10.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial10.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial10.ForeColor = System.Drawing.Color.Black
        Me.txCredencial10.Location = New System.Drawing.Point(78, 283)
        Me.txCredencial10.MaxLength = 1000
        Me.txCredencial10.Name = "txCredencial10"
        Me.txCredencial10.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial10.TabIndex = 14
        Me.txCredencial10.Visible = False
        Me.txCredencial10.WatermarkText = "Entrada de Credencial 14"
        '
        'lbCredencial9
        '
        Me.lbCredencial9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial9.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial9.Location = New System.Drawing.Point(8, 255)
        Me.lbCredencial9.Name = "lbCredencial9"
        Me.lbCredencial9.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial9.TabIndex = 218
        Me.lbCredencial9.Text = "Credencial 9"
        Me.lbCredencial9.Visible = False
        '
        'txCredencial9
        '
        Me.txCredencial9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial9.Border.Class = "TextBoxBorder"
        Me.txCredencial9.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial9.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial9.ForeColor = System.Drawing.Color.Black
        Me.txCredencial9.Location = New System.Drawing.Point(78, 255)
        Me.txCredencial9.MaxLength = 1000
        Me.txCredencial9.Name = "txCredencial9"
        Me.txCredencial9.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial9.TabIndex = 13
        Me.txCredencial9.Visible = False
        Me.txCredencial9.WatermarkText = "Entrada de Credencial 14"
        '
        'lbCredencial8
        '
        Me.lbCredencial8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial8.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial8.Location = New System.Drawing.Point(8, 227)
        Me.lbCredencial8.Name = "lbCredencial8"
        Me.lbCredencial8.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial8.TabIndex = 216
        Me.lbCredencial8.Text = "Credencial 8"
        Me.lbCredencial8.Visible = False
        '
        'txCredencial8
        '
        Me.txCredencial8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial8.Border.Class = "TextBoxBorder"
        Me.txCredencial8.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial8.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial8.ForeColor = System.Drawing.Color.Black
        Me.txCredencial8.Location = New System.Drawing.Point(78, 227)
        Me.txCredencial8.MaxLength = 1000
        Me.txCredencial8.Name = "txCredencial8"
        Me.txCredencial8.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial8.TabIndex = 12
        Me.txCredencial8.Visible = False
        Me.txCredencial8.WatermarkText = "Entrada de Credencial 14"
        '
        'lbCredencial7
        '
        Me.lbCredencial7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial7.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial7.Location = New System.Drawing.Point(8, 199)
        Me.lbCredencial7.Name = "lbCredencial7"
        Me.lbCredencial7.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial7.TabIndex = 214
        Me.lbCredencial7.Text = "Credencial 7"
        Me.lbCredencial7.Visible = False
        '
        'txCredencial7
        '
        Me.txCredencial7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial7.Border.Class = "TextBoxBorder"
        Me.txCredencial7.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial7.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial7.ForeColor = System.Drawing.Color.Black
        Me.txCredencial7.Location = New System.Drawing.Point(78, 199)
        Me.txCredencial7.MaxLength = 1000
        Me.txCredencial7.Name = "txCredencial7"
        Me.txCredencial7.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial7.TabIndex = 11
        Me.txCredencial7.Visible = False
        Me.txCredencial7.WatermarkText = "Entrada de Credencial 14"
        '
        'lbCredencial4
        '
        Me.lbCredencial4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial4.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial4.Location = New System.Drawing.Point(8, 115)
        Me.lbCredencial4.Name = "lbCredencial4"
        Me.lbCredencial4.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial4.TabIndex = 207
        Me.lbCredencial4.Text = "Credencial 4"
        Me.lbCredencial4.Visible = False
        '
        'lbCredencial6
        '
        Me.lbCredencial6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial6.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial6.Location = New System.Drawing.Point(8, 171)
        Me.lbCredencial6.Name = "lbCredencial6"
        Me.lbCredencial6.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial6.TabIndex = 210
        Me.lbCredencial6.Text = "Credencial 6"
        Me.lbCredencial6.Visible = False
        '
        'txCredencial4
        '
        Me.txCredencial4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial4.Border.Class = "TextBoxBorder"
        Me.txCredencial4.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial4.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial4.ForeColor = System.Drawing.Color.Black
        Me.txCredencial4.Location = New System.Drawing.Point(78, 115)
        Me.txCredencial4.MaxLength = 1000
        Me.txCredencial4.Name = "txCredencial4"
        Me.txCredencial4.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial4.TabIndex = 8
        Me.txCredencial4.Visible = False
        Me.txCredencial4.WatermarkText = "Entrada de Credencial 14"
        '
        'txCredencial6
        '
        Me.txCredencial6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial6.Border.Class = "TextBoxBorder"
        Me.txCredencial6.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial6.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial6.ForeColor = System.Drawing.Color.Black
        Me.txCredencial6.Location = New System.Drawing.Point(78, 171)
        Me.txCredencial6.MaxLength = 1000
        Me.txCredencial6.Name = "txCredencial6"
        Me.txCredencial6.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial6.TabIndex = 10
        Me.txCredencial6.Visible = False
        Me.txCredencial6.WatermarkText = "Entrada de Credencial 14"
        '
        'txCredencial5
        '
        Me.txCredencial5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txCredencial5.Border.Class = "TextBoxBorder"
        Me.txCredencial5.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txCredencial5.DisabledBackColor = System.Drawing.Color.White
        Me.txCredencial5.ForeColor = System.Drawing.Color.Black
        Me.txCredencial5.Location = New System.Drawing.Point(78, 143)
        Me.txCredencial5.MaxLength = 1000
        Me.txCredencial5.Name = "txCredencial5"
        Me.txCredencial5.Size = New System.Drawing.Size(338, 22)
        Me.txCredencial5.TabIndex = 9
        Me.txCredencial5.Visible = False
        Me.txCredencial5.WatermarkText = "Entrada de Credencial 14"
        '
        'lbCredencial5
        '
        Me.lbCredencial5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbCredencial5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbCredencial5.ForeColor = System.Drawing.Color.Black
        Me.lbCredencial5.Location = New System.Drawing.Point(8, 143)
        Me.lbCredencial5.Name = "lbCredencial5"
        Me.lbCredencial5.Size = New System.Drawing.Size(65, 23)
        Me.lbCredencial5.TabIndex = 208
        Me.lbCredencial5.Text = "Credencial 5"
        Me.lbCredencial5.Visible = False
        '
        'ckDetenerEnvioTransPendientes
        '
        Me.ckDetenerEnvioTransPendientes.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckDetenerEnvioTransPendientes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckDetenerEnvioTransPendientes.ForeColor = System.Drawing.Color.Black
        Me.ckDetenerEnvioTransPendientes.Location = New System.Drawing.Point(78, 320)
        Me.ckDetenerEnvioTransPendientes.Name = "ckDetenerEnvioTransPendientes"
        Me.ckDetenerEnvioTransPendientes.Size = New System.Drawing.Size(291, 20)
        Me.ckDetenerEnvioTransPendientes.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckDetenerEnvioTransPendientes.TabIndex = 13
        Me.ckDetenerEnvioTransPendientes.Text = "Detener el envío de transacciones electrónicas pendientes."
        '
        'ckNoVerificarEjecucionApp
        '
        Me.ckNoVerificarEjecucionApp.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckNoVerificarEjecucionApp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckNoVerificarEjecucionApp.ForeColor = System.Drawing.Color.Black
        Me.ckNoVerificarEjecucionApp.Location = New System.Drawing.Point(78, 296)
        Me.ckNoVerificarEjecucionApp.Name = "ckNoVerificarEjecucionApp"
        Me.ckNoVerificarEjecucionApp.Size = New System.Drawing.Size(291, 20)
        Me.ckNoVerificarEjecucionApp.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckNoVerificarEjecucionApp.TabIndex = 12
        Me.ckNoVerificarEjecucionApp.Text = "No verificar el envío de transacciones electrónicas si la aplicación está en ejec" &
    "ución."
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(8, 36)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(65, 23)
        Me.LabelX3.TabIndex = 212
        Me.LabelX3.Text = "Repres.Graf."
        '
        'cbRepresentacionGrafica
        '
        Me.cbRepresentacionGrafica.DisplayMember = "Text"
        Me.cbRepresentacionGrafica.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbRepresentacionGrafica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRepresentacionGrafica.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRepresentacionGrafica.ForeColor = System.Drawing.Color.Black
        Me.cbRepresentacionGrafica.FormattingEnabled = True
        Me.cbRepresentacionGrafica.ItemHeight = 17
        Me.cbRepresentacionGrafica.Location = New System.Drawing.Point(78, 36)
        Me.cbRepresentacionGrafica.Name = "cbRepresentacionGrafica"
        Me.cbRepresentacionGrafica.Size = New System.Drawing.Size(153, 23)
        Me.cbRepresentacionGrafica.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbRepresentacionGrafica.TabIndex = 3
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(324, 9)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(38, 23)
        Me.LabelX1.TabIndex = 204
        Me.LabelX1.Text = "Copias:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'iiNroCopiasFE
        '
        Me.iiNroCopiasFE.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.iiNroCopiasFE.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiNroCopiasFE.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiNroCopiasFE.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiNroCopiasFE.ForeColor = System.Drawing.Color.Black
        Me.iiNroCopiasFE.Location = New System.Drawing.Point(370, 9)
        Me.iiNroCopiasFE.MaxValue = 10
        Me.iiNroCopiasFE.MinValue = 1
        Me.iiNroCopiasFE.Name = "iiNroCopiasFE"
        Me.iiNroCopiasFE.Size = New System.Drawing.Size(26, 22)
        Me.iiNroCopiasFE.TabIndex = 2
        Me.iiNroCopiasFE.Value = 1
        '
        'ckAjustarTransaccion
        '
        Me.ckAjustarTransaccion.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckAjustarTransaccion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckAjustarTransaccion.ForeColor = System.Drawing.Color.Black
        Me.ckAjustarTransaccion.Location = New System.Drawing.Point(78, 342)
        Me.ckAjustarTransaccion.Name = "ckAjustarTransaccion"
        Me.ckAjustarTransaccion.Size = New System.Drawing.Size(198, 20)
        Me.ckAjustarTransaccion.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckAjustarTransaccion.TabIndex = 14
        Me.ckAjustarTransaccion.Text = "Ajustar Transacciones (No Implem)"
        '
        'PanelServicios
        '
        Me.PanelServicios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelServicios.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelServicios.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelServicios.Controls.Add(Me.llbGetManual)
        Me.PanelServicios.Controls.Add(Me.lbServiciosInfo1)
        Me.PanelServicios.Controls.Add(Me.btServicios10)
        Me.PanelServicios.Controls.Add(Me.btServicios00)
        Me.PanelServicios.Controls.Add(Me.lbServiciosInfo)
        Me.PanelServicios.Controls.Add(Me.lbServicios5)
        Me.PanelServicios.Controls.Add(Me.txServicios5)
        Me.PanelServicios.Controls.Add(Me.txServicios4)
        Me.PanelServicios.Controls.Add(Me.lbServicios4)
        Me.PanelServicios.Controls.Add(Me.cbFuentesDatos)
        Me.PanelServicios.Controls.Add(Me.lbServicios0)
        Me.PanelServicios.Controls.Add(Me.lbServicios3)
        Me.PanelServicios.Controls.Add(Me.lbFuente)
        Me.PanelServicios.Controls.Add(Me.txServicios0)
        Me.PanelServicios.Controls.Add(Me.txServicios3)
        Me.PanelServicios.Controls.Add(Me.txServicios1)
        Me.PanelServicios.Controls.Add(Me.txServicios2)
        Me.PanelServicios.Controls.Add(Me.lbServicios1)
        Me.PanelServicios.Controls.Add(Me.lbServicios2)
        Me.PanelServicios.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelServicios.Location = New System.Drawing.Point(454, 117)
        Me.PanelServicios.Name = "PanelServicios"
        Me.PanelServicios.Size = New System.Drawing.Size(341, 468)
        '
        '
        '
        Me.PanelServicios.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelServicios.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelServicios.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelServicios.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelServicios.Style.GradientAngle = 90
        Me.PanelServicios.TabIndex = 219
        Me.PanelServicios.Visible = False
        '
        'lbServiciosInfo1
        '
        Me.lbServiciosInfo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbServiciosInfo1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServiciosInfo1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServiciosInfo1.ForeColor = System.Drawing.Color.Black
        Me.lbServiciosInfo1.Location = New System.Drawing.Point(8, 396)
        Me.lbServiciosInfo1.Name = "lbServiciosInfo1"
        Me.lbServiciosInfo1.Size = New System.Drawing.Size(323, 59)
        Me.lbServiciosInfo1.TabIndex = 212
        Me.lbServiciosInfo1.Text = ""
        Me.lbServiciosInfo1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbServiciosInfo1.WordWrap = True
        '
        'btServicios10
        '
        Me.btServicios10.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btServicios10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btServicios10.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btServicios10.Location = New System.Drawing.Point(113, 342)
        Me.btServicios10.Name = "btServicios10"
        Me.btServicios10.Size = New System.Drawing.Size(99, 45)
        Me.btServicios10.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btServicios10.TabIndex = 8
        Me.btServicios10.Text = ""
        Me.btServicios10.Visible = False
        '
        'btServicios00
        '
        Me.btServicios00.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btServicios00.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btServicios00.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btServicios00.Location = New System.Drawing.Point(8, 342)
        Me.btServicios00.Name = "btServicios00"
        Me.btServicios00.Size = New System.Drawing.Size(99, 45)
        Me.btServicios00.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btServicios00.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btServicios01})
        Me.btServicios00.TabIndex = 7
        Me.btServicios00.Text = ""
        Me.btServicios00.Visible = False
        '
        'btServicios01
        '
        Me.btServicios01.GlobalItem = False
        Me.btServicios01.Name = "btServicios01"
        Me.btServicios01.Text = ""
        '
        'lbServiciosInfo
        '
        Me.lbServiciosInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbServiciosInfo.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServiciosInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServiciosInfo.ForeColor = System.Drawing.Color.Black
        Me.lbServiciosInfo.Location = New System.Drawing.Point(10, 313)
        Me.lbServiciosInfo.Name = "lbServiciosInfo"
        Me.lbServiciosInfo.Size = New System.Drawing.Size(323, 23)
        Me.lbServiciosInfo.TabIndex = 209
        Me.lbServiciosInfo.Text = ""
        '
        'lbServicios5
        '
        Me.lbServicios5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServicios5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServicios5.ForeColor = System.Drawing.Color.Black
        Me.lbServicios5.Location = New System.Drawing.Point(8, 171)
        Me.lbServicios5.Name = "lbServicios5"
        Me.lbServicios5.Size = New System.Drawing.Size(67, 23)
        Me.lbServicios5.TabIndex = 208
        Me.lbServicios5.Text = "Credencial 5"
        Me.lbServicios5.Visible = False
        '
        'txServicios5
        '
        Me.txServicios5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txServicios5.Border.Class = "TextBoxBorder"
        Me.txServicios5.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txServicios5.DisabledBackColor = System.Drawing.Color.White
        Me.txServicios5.ForeColor = System.Drawing.Color.Black
        Me.txServicios5.Location = New System.Drawing.Point(78, 171)
        Me.txServicios5.MaxLength = 1000
        Me.txServicios5.Name = "txServicios5"
        Me.txServicios5.Size = New System.Drawing.Size(255, 22)
        Me.txServicios5.TabIndex = 6
        Me.txServicios5.Visible = False
        '
        'txServicios4
        '
        Me.txServicios4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txServicios4.Border.Class = "TextBoxBorder"
        Me.txServicios4.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txServicios4.DisabledBackColor = System.Drawing.Color.White
        Me.txServicios4.ForeColor = System.Drawing.Color.Black
        Me.txServicios4.Location = New System.Drawing.Point(78, 143)
        Me.txServicios4.MaxLength = 1000
        Me.txServicios4.Name = "txServicios4"
        Me.txServicios4.Size = New System.Drawing.Size(255, 22)
        Me.txServicios4.TabIndex = 5
        Me.txServicios4.Visible = False
        '
        'lbServicios4
        '
        Me.lbServicios4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServicios4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServicios4.ForeColor = System.Drawing.Color.Black
        Me.lbServicios4.Location = New System.Drawing.Point(8, 143)
        Me.lbServicios4.Name = "lbServicios4"
        Me.lbServicios4.Size = New System.Drawing.Size(67, 23)
        Me.lbServicios4.TabIndex = 207
        Me.lbServicios4.Text = "Credencial 4"
        Me.lbServicios4.Visible = False
        '
        'cbFuentesDatos
        '
        Me.cbFuentesDatos.DisplayMember = "Text"
        Me.cbFuentesDatos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbFuentesDatos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFuentesDatos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFuentesDatos.ForeColor = System.Drawing.Color.Black
        Me.cbFuentesDatos.FormattingEnabled = True
        Me.cbFuentesDatos.ItemHeight = 17
        Me.cbFuentesDatos.Location = New System.Drawing.Point(78, 2)
        Me.cbFuentesDatos.Name = "cbFuentesDatos"
        Me.cbFuentesDatos.Size = New System.Drawing.Size(255, 23)
        Me.cbFuentesDatos.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbFuentesDatos.TabIndex = 0
        '
        'lbServicios0
        '
        Me.lbServicios0.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServicios0.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServicios0.ForeColor = System.Drawing.Color.Black
        Me.lbServicios0.Location = New System.Drawing.Point(7, 31)
        Me.lbServicios0.Name = "lbServicios0"
        Me.lbServicios0.Size = New System.Drawing.Size(67, 23)
        Me.lbServicios0.TabIndex = 182
        Me.lbServicios0.Text = "Activación"
        Me.lbServicios0.Visible = False
        '
        'lbServicios3
        '
        Me.lbServicios3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServicios3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServicios3.ForeColor = System.Drawing.Color.Black
        Me.lbServicios3.Location = New System.Drawing.Point(8, 115)
        Me.lbServicios3.Name = "lbServicios3"
        Me.lbServicios3.Size = New System.Drawing.Size(67, 23)
        Me.lbServicios3.TabIndex = 202
        Me.lbServicios3.Text = "Credencial 3"
        Me.lbServicios3.Visible = False
        '
        'lbFuente
        '
        Me.lbFuente.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFuente.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFuente.ForeColor = System.Drawing.Color.Black
        Me.lbFuente.Location = New System.Drawing.Point(6, 2)
        Me.lbFuente.Name = "lbFuente"
        Me.lbFuente.Size = New System.Drawing.Size(67, 23)
        Me.lbFuente.TabIndex = 191
        Me.lbFuente.Text = "Fuente"
        '
        'txServicios0
        '
        Me.txServicios0.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txServicios0.Border.Class = "TextBoxBorder"
        Me.txServicios0.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txServicios0.DisabledBackColor = System.Drawing.Color.White
        Me.txServicios0.ForeColor = System.Drawing.Color.Black
        Me.txServicios0.Location = New System.Drawing.Point(78, 31)
        Me.txServicios0.MaxLength = 1000
        Me.txServicios0.Name = "txServicios0"
        Me.txServicios0.Size = New System.Drawing.Size(255, 22)
        Me.txServicios0.TabIndex = 1
        Me.txServicios0.Visible = False
        '
        'txServicios3
        '
        Me.txServicios3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txServicios3.Border.Class = "TextBoxBorder"
        Me.txServicios3.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txServicios3.DisabledBackColor = System.Drawing.Color.White
        Me.txServicios3.ForeColor = System.Drawing.Color.Black
        Me.txServicios3.Location = New System.Drawing.Point(78, 115)
        Me.txServicios3.MaxLength = 1000
        Me.txServicios3.Name = "txServicios3"
        Me.txServicios3.Size = New System.Drawing.Size(255, 22)
        Me.txServicios3.TabIndex = 4
        Me.txServicios3.Visible = False
        '
        'txServicios1
        '
        Me.txServicios1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txServicios1.Border.Class = "TextBoxBorder"
        Me.txServicios1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txServicios1.DisabledBackColor = System.Drawing.Color.White
        Me.txServicios1.ForeColor = System.Drawing.Color.Black
        Me.txServicios1.Location = New System.Drawing.Point(78, 59)
        Me.txServicios1.MaxLength = 1000
        Me.txServicios1.Name = "txServicios1"
        Me.txServicios1.Size = New System.Drawing.Size(255, 22)
        Me.txServicios1.TabIndex = 2
        Me.txServicios1.Visible = False
        '
        'txServicios2
        '
        Me.txServicios2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txServicios2.Border.Class = "TextBoxBorder"
        Me.txServicios2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txServicios2.DisabledBackColor = System.Drawing.Color.White
        Me.txServicios2.ForeColor = System.Drawing.Color.Black
        Me.txServicios2.Location = New System.Drawing.Point(78, 87)
        Me.txServicios2.MaxLength = 1000
        Me.txServicios2.Name = "txServicios2"
        Me.txServicios2.Size = New System.Drawing.Size(255, 22)
        Me.txServicios2.TabIndex = 3
        Me.txServicios2.Visible = False
        '
        'lbServicios1
        '
        Me.lbServicios1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServicios1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServicios1.ForeColor = System.Drawing.Color.Black
        Me.lbServicios1.Location = New System.Drawing.Point(7, 59)
        Me.lbServicios1.Name = "lbServicios1"
        Me.lbServicios1.Size = New System.Drawing.Size(67, 23)
        Me.lbServicios1.TabIndex = 183
        Me.lbServicios1.Text = "Credencial 1"
        Me.lbServicios1.Visible = False
        '
        'lbServicios2
        '
        Me.lbServicios2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbServicios2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbServicios2.ForeColor = System.Drawing.Color.Black
        Me.lbServicios2.Location = New System.Drawing.Point(8, 87)
        Me.lbServicios2.Name = "lbServicios2"
        Me.lbServicios2.Size = New System.Drawing.Size(67, 23)
        Me.lbServicios2.TabIndex = 193
        Me.lbServicios2.Text = "Provision"
        Me.ToolTip1.SetToolTip(Me.lbServicios2, "Versión DF = Bema: 192.168.38.1")
        Me.lbServicios2.Visible = False
        '
        'ckUsarServicio
        '
        Me.ckUsarServicio.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckUsarServicio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckUsarServicio.ForeColor = System.Drawing.Color.Black
        Me.ckUsarServicio.Location = New System.Drawing.Point(454, 91)
        Me.ckUsarServicio.Name = "ckUsarServicio"
        Me.ckUsarServicio.Size = New System.Drawing.Size(318, 20)
        Me.ckUsarServicio.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckUsarServicio.TabIndex = 220
        Me.ckUsarServicio.Text = "Utilizar servicios del proveedor fiscal (Si está disponible)"
        '
        'ckMontoVerdadero
        '
        Me.ckMontoVerdadero.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckMontoVerdadero.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckMontoVerdadero.ForeColor = System.Drawing.Color.Black
        Me.ckMontoVerdadero.Location = New System.Drawing.Point(410, 70)
        Me.ckMontoVerdadero.Name = "ckMontoVerdadero"
        Me.ckMontoVerdadero.Size = New System.Drawing.Size(263, 20)
        Me.ckMontoVerdadero.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ckMontoVerdadero.TabIndex = 230
        Me.ckMontoVerdadero.Text = "Verificar los montos en decimales"
        '
        'llbGetManual
        '
        Me.llbGetManual.AutoSize = True
        Me.llbGetManual.Location = New System.Drawing.Point(7, 210)
        Me.llbGetManual.Name = "llbGetManual"
        Me.llbGetManual.Size = New System.Drawing.Size(103, 13)
        Me.llbGetManual.TabIndex = 213
        Me.llbGetManual.TabStop = True
        Me.llbGetManual.Text = "link al manual"
        Me.llbGetManual.Visible = False
        '
        'FrmPanelConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 626)
        Me.Controls.Add(Me.ckMontoVerdadero)
        Me.Controls.Add(Me.ckUsarServicio)
        Me.Controls.Add(Me.PanelServicios)
        Me.Controls.Add(Me.LabelX17)
        Me.Controls.Add(Me.cbPais)
        Me.Controls.Add(Me.btGuardar)
        Me.Controls.Add(Me.cbProveedorFiscal)
        Me.Controls.Add(Me.lbFEProveedor)
        Me.Controls.Add(Me.btLicencia)
        Me.Controls.Add(Me.cbSASUCURSAL)
        Me.Controls.Add(Me.ckNoNotificarError)
        Me.Controls.Add(Me.dgEstaciones)
        Me.Controls.Add(Me.cbPuertos)
        Me.Controls.Add(Me.lbPuerto)
        Me.Controls.Add(Me.lbSucursal)
        Me.Controls.Add(Me.lbInfoBema)
        Me.Controls.Add(Me.ckFacElecTesteo)
        Me.Controls.Add(Me.PanelExFactElectronica)
        Me.Controls.Add(Me.PanelExImpresoras)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPanelConfiguracion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impresora Fiscal"
        CType(Me.dgEstaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.intMaxItSt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiFacturaDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiFacturaProxima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiFacturaHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiNCreditoDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiNCreditoProxima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiNCreditoHasta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExImpresoras.ResumeLayout(False)
        CType(Me.iiNroCopiasIF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExFactElectronica.ResumeLayout(False)
        CType(Me.iiDecimales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCredenciales.ResumeLayout(False)
        CType(Me.iiNroCopiasFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelServicios.ResumeLayout(False)
        Me.PanelServicios.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
