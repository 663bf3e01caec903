<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPpal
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
        Me.components = New System.ComponentModel.Container()
        Me.lbEstacion = New DevComponents.DotNetBar.LabelX()
        Me.lbSerialD = New DevComponents.DotNetBar.LabelX()
        Me.lbEstacionD = New DevComponents.DotNetBar.LabelX()
        Me.lbUltFactD = New DevComponents.DotNetBar.LabelX()
        Me.lbSerial = New DevComponents.DotNetBar.LabelX()
        Me.lbUltNCD = New DevComponents.DotNetBar.LabelX()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.lbUltFact = New DevComponents.DotNetBar.LabelX()
        Me.lbUltNC = New DevComponents.DotNetBar.LabelX()
        Me.btContinuar = New DevComponents.DotNetBar.ButtonX()
        Me.btReporteX = New DevComponents.DotNetBar.ButtonItem()
        Me.btReporteZ = New DevComponents.DotNetBar.ButtonItem()
        Me.btImprimirNoFiscal = New DevComponents.DotNetBar.ButtonItem()
        Me.btImprimirDocumentosPendientes = New DevComponents.DotNetBar.ButtonItem()
        Me.btClientes = New DevComponents.DotNetBar.ButtonItem()
        Me.btReImprimir = New DevComponents.DotNetBar.ButtonItem()
        Me.btBuscarTransaccion = New DevComponents.DotNetBar.ButtonItem()
        Me.btConectarQBO = New DevComponents.DotNetBar.ButtonItem()
        Me.btVerificarID = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbEstado = New DevComponents.DotNetBar.LabelX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.lbEmpre = New DevComponents.DotNetBar.LabelX()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lbStatus = New DevComponents.DotNetBar.LabelItem()
        Me.LbProg = New DevComponents.DotNetBar.LabelItem()
        Me.CProg = New DevComponents.DotNetBar.CircularProgressItem()
        Me.pb = New System.Windows.Forms.PictureBox()
        Me.lbARZA = New DevComponents.DotNetBar.LabelX()
        Me.lbTopes = New DevComponents.DotNetBar.LabelX()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.bgwgetEstadoFiscal = New System.ComponentModel.BackgroundWorker()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lbDocumentosPendientes = New DevComponents.DotNetBar.LabelX()
        Me.lbNoNotificarError = New DevComponents.DotNetBar.LabelX()
        Me.Tooltip = New DevComponents.DotNetBar.SuperTooltip()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbSucursal = New DevComponents.DotNetBar.LabelX()
        Me.lbNuevaVersion = New DevComponents.DotNetBar.LabelX()
        Me.lbDevMode = New DevComponents.DotNetBar.LabelX()
        Me.btAdjuntos = New DevComponents.DotNetBar.ButtonItem()
        Dim StyleManager1 As DevComponents.DotNetBar.StyleManager = New DevComponents.DotNetBar.StyleManager(Me.components)
        CType(Me.pb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StyleManager1
        '
        StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
        StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer)))
        '
        'lbEstacion
        '
        Me.lbEstacion.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.lbEstacion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEstacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEstacion.ForeColor = System.Drawing.Color.Black
        Me.lbEstacion.Location = New System.Drawing.Point(106, 71)
        Me.lbEstacion.Name = "lbEstacion"
        Me.lbEstacion.Size = New System.Drawing.Size(532, 23)
        Me.lbEstacion.TabIndex = 86
        Me.lbEstacion.Text = "DESPA01"
        Me.lbEstacion.WordWrap = True
        '
        'lbSerialD
        '
        Me.lbSerialD.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.lbSerialD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbSerialD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSerialD.ForeColor = System.Drawing.Color.Black
        Me.lbSerialD.Location = New System.Drawing.Point(12, 42)
        Me.lbSerialD.Name = "lbSerialD"
        Me.lbSerialD.Size = New System.Drawing.Size(77, 23)
        Me.lbSerialD.TabIndex = 87
        Me.lbSerialD.Text = "SERIAL"
        '
        'lbEstacionD
        '
        Me.lbEstacionD.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.lbEstacionD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEstacionD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEstacionD.ForeColor = System.Drawing.Color.Black
        Me.lbEstacionD.Location = New System.Drawing.Point(12, 71)
        Me.lbEstacionD.Name = "lbEstacionD"
        Me.lbEstacionD.Size = New System.Drawing.Size(65, 23)
        Me.lbEstacionD.TabIndex = 87
        Me.lbEstacionD.Text = "ESTACIÓN"
        '
        'lbUltFactD
        '
        Me.lbUltFactD.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbUltFactD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbUltFactD.ForeColor = System.Drawing.Color.Black
        Me.lbUltFactD.Location = New System.Drawing.Point(12, 134)
        Me.lbUltFactD.Name = "lbUltFactD"
        Me.lbUltFactD.Size = New System.Drawing.Size(88, 23)
        Me.lbUltFactD.TabIndex = 87
        Me.lbUltFactD.Text = "ÚLTIMA FACT."
        '
        'lbSerial
        '
        Me.lbSerial.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.lbSerial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSerial.ForeColor = System.Drawing.Color.Black
        Me.lbSerial.Location = New System.Drawing.Point(106, 42)
        Me.lbSerial.Name = "lbSerial"
        Me.lbSerial.Size = New System.Drawing.Size(477, 23)
        Me.lbSerial.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbSerial.TabIndex = 86
        Me.lbSerial.Text = "lbSerial"
        '
        'lbUltNCD
        '
        Me.lbUltNCD.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbUltNCD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbUltNCD.ForeColor = System.Drawing.Color.Black
        Me.lbUltNCD.Location = New System.Drawing.Point(12, 163)
        Me.lbUltNCD.Name = "lbUltNCD"
        Me.lbUltNCD.Size = New System.Drawing.Size(88, 23)
        Me.lbUltNCD.TabIndex = 87
        Me.lbUltNCD.Text = "ÚLTIMA NC"
        '
        'Timer
        '
        Me.Timer.Interval = 1500
        '
        'lbUltFact
        '
        Me.lbUltFact.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbUltFact.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbUltFact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUltFact.ForeColor = System.Drawing.Color.Black
        Me.lbUltFact.Location = New System.Drawing.Point(106, 134)
        Me.lbUltFact.Name = "lbUltFact"
        Me.lbUltFact.Size = New System.Drawing.Size(287, 23)
        Me.lbUltFact.TabIndex = 91
        Me.lbUltFact.Text = "."
        '
        'lbUltNC
        '
        Me.lbUltNC.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbUltNC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbUltNC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUltNC.ForeColor = System.Drawing.Color.Black
        Me.lbUltNC.Location = New System.Drawing.Point(106, 163)
        Me.lbUltNC.Name = "lbUltNC"
        Me.lbUltNC.Size = New System.Drawing.Size(287, 23)
        Me.lbUltNC.TabIndex = 92
        Me.lbUltNC.Text = "."
        '
        'btContinuar
        '
        Me.btContinuar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btContinuar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btContinuar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btContinuar.Enabled = False
        Me.btContinuar.Location = New System.Drawing.Point(586, 298)
        Me.btContinuar.Name = "btContinuar"
        Me.btContinuar.Size = New System.Drawing.Size(109, 44)
        Me.btContinuar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btContinuar.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btReporteX, Me.btReporteZ, Me.btImprimirNoFiscal, Me.btImprimirDocumentosPendientes, Me.btClientes, Me.btReImprimir, Me.btBuscarTransaccion, Me.btConectarQBO, Me.btVerificarID, Me.btAdjuntos})
        Me.btContinuar.TabIndex = 93
        Me.btContinuar.Text = "Iniciar Spooler"
        '
        'btReporteX
        '
        Me.btReporteX.GlobalItem = False
        Me.btReporteX.Name = "btReporteX"
        Me.btReporteX.Text = "Reporte X"
        '
        'btReporteZ
        '
        Me.btReporteZ.GlobalItem = False
        Me.btReporteZ.Name = "btReporteZ"
        Me.btReporteZ.Text = "Reporte Z"
        '
        'btImprimirNoFiscal
        '
        Me.btImprimirNoFiscal.GlobalItem = False
        Me.btImprimirNoFiscal.Name = "btImprimirNoFiscal"
        Me.btImprimirNoFiscal.Text = "Imprimir NO Fiscal"
        '
        'btImprimirDocumentosPendientes
        '
        Me.btImprimirDocumentosPendientes.GlobalItem = False
        Me.btImprimirDocumentosPendientes.Name = "btImprimirDocumentosPendientes"
        Me.btImprimirDocumentosPendientes.Text = "Documentos Pendientes"
        '
        'btClientes
        '
        Me.btClientes.GlobalItem = False
        Me.btClientes.Name = "btClientes"
        Me.btClientes.Text = "Clientes"
        '
        'btReImprimir
        '
        Me.btReImprimir.GlobalItem = False
        Me.btReImprimir.Name = "btReImprimir"
        Me.btReImprimir.Text = "ReImprimir"
        '
        'btBuscarTransaccion
        '
        Me.btBuscarTransaccion.GlobalItem = False
        Me.btBuscarTransaccion.Name = "btBuscarTransaccion"
        Me.btBuscarTransaccion.Text = "Buscar Facturación"
        '
        'btConectarQBO
        '
        Me.btConectarQBO.GlobalItem = False
        Me.btConectarQBO.Name = "btConectarQBO"
        Me.btConectarQBO.Text = "Conectar App QBO"
        '
        'btVerificarID
        '
        Me.btVerificarID.GlobalItem = False
        Me.btVerificarID.Name = "btVerificarID"
        Me.btVerificarID.Text = "Verificación por ID"
        Me.btVerificarID.Visible = False
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 221)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(88, 23)
        Me.LabelX5.TabIndex = 87
        Me.LabelX5.Text = "ESTADO"
        '
        'lbEstado
        '
        Me.lbEstado.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbEstado.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEstado.ForeColor = System.Drawing.Color.Black
        Me.lbEstado.Location = New System.Drawing.Point(106, 225)
        Me.lbEstado.Name = "lbEstado"
        Me.lbEstado.Size = New System.Drawing.Size(589, 67)
        Me.lbEstado.TabIndex = 92
        Me.lbEstado.Text = "."
        Me.lbEstado.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbEstado.WordWrap = True
        '
        'ButtonItem1
        '
        Me.ButtonItem1.GlobalItem = False
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'lbEmpre
        '
        Me.lbEmpre.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.lbEmpre.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbEmpre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEmpre.ForeColor = System.Drawing.Color.Black
        Me.lbEmpre.Location = New System.Drawing.Point(12, 12)
        Me.lbEmpre.Name = "lbEmpre"
        Me.lbEmpre.Size = New System.Drawing.Size(617, 23)
        Me.lbEmpre.TabIndex = 94
        Me.lbEmpre.Text = "RAZÓN SOCIAL"
        '
        'Status
        '
        Me.Status.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.Status.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Status.ContainerControlProcessDialogKey = True
        Me.Status.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Status.DragDropSupport = True
        Me.Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Black
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbStatus, Me.LbProg, Me.CProg})
        Me.Status.Location = New System.Drawing.Point(0, 349)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(700, 22)
        Me.Status.TabIndex = 95
        Me.Status.Text = "Recibe Transacciones"
        '
        'lbStatus
        '
        Me.lbStatus.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbStatus.Name = "lbStatus"
        Me.Tooltip.SetSuperTooltip(Me.lbStatus, New DevComponents.DotNetBar.SuperTooltipInfo("NOTIFICACIONES", "", "Haga click sobre el LOG para revisar su contenido.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
        '
        'LbProg
        '
        Me.LbProg.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.LbProg.Name = "LbProg"
        Me.LbProg.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CProg
        '
        Me.CProg.Diameter = 20
        Me.CProg.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.CProg.Name = "CProg"
        Me.CProg.ProgressColor = System.Drawing.Color.MintCream
        '
        'pb
        '
        Me.pb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb.BackColor = System.Drawing.Color.White
        Me.pb.ForeColor = System.Drawing.Color.Black
        Me.pb.Location = New System.Drawing.Point(0, 100)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(708, 251)
        Me.pb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb.TabIndex = 96
        Me.pb.TabStop = False
        '
        'lbARZA
        '
        Me.lbARZA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbARZA.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbARZA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbARZA.ForeColor = System.Drawing.Color.Black
        Me.lbARZA.Location = New System.Drawing.Point(12, 315)
        Me.lbARZA.Name = "lbARZA"
        Me.lbARZA.Size = New System.Drawing.Size(88, 23)
        Me.lbARZA.TabIndex = 97
        Me.lbARZA.Text = "Fennovel"
        Me.lbARZA.Visible = False
        '
        'lbTopes
        '
        Me.lbTopes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbTopes.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbTopes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTopes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTopes.ForeColor = System.Drawing.Color.Black
        Me.lbTopes.Location = New System.Drawing.Point(106, 315)
        Me.lbTopes.Name = "lbTopes"
        Me.lbTopes.Size = New System.Drawing.Size(268, 23)
        Me.lbTopes.TabIndex = 98
        Me.lbTopes.Text = "."
        Me.lbTopes.Visible = False
        '
        'BGW
        '
        Me.BGW.WorkerReportsProgress = True
        '
        'bgwgetEstadoFiscal
        '
        Me.bgwgetEstadoFiscal.WorkerReportsProgress = True
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 192)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(88, 23)
        Me.LabelX2.TabIndex = 99
        Me.LabelX2.Text = "Documentos Pendientes"
        '
        'lbDocumentosPendientes
        '
        Me.lbDocumentosPendientes.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbDocumentosPendientes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDocumentosPendientes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbDocumentosPendientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDocumentosPendientes.ForeColor = System.Drawing.Color.Black
        Me.lbDocumentosPendientes.Location = New System.Drawing.Point(106, 192)
        Me.lbDocumentosPendientes.Name = "lbDocumentosPendientes"
        Me.lbDocumentosPendientes.Size = New System.Drawing.Size(32, 23)
        Me.Tooltip.SetSuperTooltip(Me.lbDocumentosPendientes, New DevComponents.DotNetBar.SuperTooltipInfo("DOCUMENTOS TRATANDO DE ENVIAR", "", "Haga click sobre el LOG para revisar su contenido.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
        Me.lbDocumentosPendientes.TabIndex = 100
        Me.lbDocumentosPendientes.Text = "00"
        '
        'lbNoNotificarError
        '
        Me.lbNoNotificarError.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNoNotificarError.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNoNotificarError.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbNoNotificarError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNoNotificarError.ForeColor = System.Drawing.Color.Black
        Me.lbNoNotificarError.Location = New System.Drawing.Point(144, 192)
        Me.lbNoNotificarError.Name = "lbNoNotificarError"
        Me.lbNoNotificarError.Size = New System.Drawing.Size(548, 23)
        Me.lbNoNotificarError.TabIndex = 101
        Me.lbNoNotificarError.Text = "."
        '
        'Tooltip
        '
        Me.Tooltip.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray)
        Me.Tooltip.TooltipDuration = 30
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 105)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(88, 23)
        Me.LabelX1.TabIndex = 102
        Me.LabelX1.Text = "Sucursal"
        '
        'lbSucursal
        '
        Me.lbSucursal.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbSucursal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbSucursal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSucursal.ForeColor = System.Drawing.Color.Black
        Me.lbSucursal.Location = New System.Drawing.Point(106, 105)
        Me.lbSucursal.Name = "lbSucursal"
        Me.lbSucursal.Size = New System.Drawing.Size(287, 23)
        Me.lbSucursal.TabIndex = 103
        Me.lbSucursal.Text = "."
        '
        'lbNuevaVersion
        '
        Me.lbNuevaVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbNuevaVersion.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNuevaVersion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNuevaVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNuevaVersion.ForeColor = System.Drawing.Color.Black
        Me.lbNuevaVersion.Location = New System.Drawing.Point(106, 290)
        Me.lbNuevaVersion.Name = "lbNuevaVersion"
        Me.lbNuevaVersion.Size = New System.Drawing.Size(477, 23)
        Me.lbNuevaVersion.TabIndex = 104
        Me.lbNuevaVersion.Text = "."
        '
        'lbDevMode
        '
        Me.lbDevMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDevMode.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.lbDevMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDevMode.ForeColor = System.Drawing.Color.Black
        Me.lbDevMode.Location = New System.Drawing.Point(663, 15)
        Me.lbDevMode.Name = "lbDevMode"
        Me.lbDevMode.Size = New System.Drawing.Size(16, 23)
        Me.lbDevMode.TabIndex = 105
        Me.lbDevMode.Text = "o"
        Me.lbDevMode.Visible = False
        '
        'btAdjuntos
        '
        Me.btAdjuntos.GlobalItem = False
        Me.btAdjuntos.Name = "btAdjuntos"
        Me.btAdjuntos.Text = "Adjuntos"
        '
        'FrmPpal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(700, 371)
        Me.Controls.Add(Me.lbDevMode)
        Me.Controls.Add(Me.lbNuevaVersion)
        Me.Controls.Add(Me.lbSucursal)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.lbNoNotificarError)
        Me.Controls.Add(Me.lbDocumentosPendientes)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.lbTopes)
        Me.Controls.Add(Me.lbARZA)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.lbEmpre)
        Me.Controls.Add(Me.btContinuar)
        Me.Controls.Add(Me.lbEstado)
        Me.Controls.Add(Me.lbUltNC)
        Me.Controls.Add(Me.lbUltFact)
        Me.Controls.Add(Me.lbEstacion)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.lbUltNCD)
        Me.Controls.Add(Me.lbUltFactD)
        Me.Controls.Add(Me.lbEstacionD)
        Me.Controls.Add(Me.lbSerialD)
        Me.Controls.Add(Me.pb)
        Me.Controls.Add(Me.lbSerial)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmPpal"
        Me.SettingsButtonText = "Supervisor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Total App - Spooler"
        CType(Me.pb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbEstacion As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbSerialD As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbEstacionD As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbUltFactD As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbSerial As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbUltNCD As DevComponents.DotNetBar.LabelX
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents lbUltFact As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbUltNC As DevComponents.DotNetBar.LabelX
    Friend WithEvents btContinuar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbEstado As DevComponents.DotNetBar.LabelX
    Friend WithEvents btReporteZ As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btImprimirNoFiscal As DevComponents.DotNetBar.ButtonItem
    Private WithEvents lbEmpre As DevComponents.DotNetBar.LabelX
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents lbStatus As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LbProg As DevComponents.DotNetBar.LabelItem
    Private WithEvents CProg As DevComponents.DotNetBar.CircularProgressItem
    Friend WithEvents btImprimirDocumentosPendientes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pb As System.Windows.Forms.PictureBox
    Friend WithEvents lbARZA As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTopes As DevComponents.DotNetBar.LabelX
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents btReporteX As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bgwgetEstadoFiscal As System.ComponentModel.BackgroundWorker
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbDocumentosPendientes As DevComponents.DotNetBar.LabelX
    Friend WithEvents btClientes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbNoNotificarError As DevComponents.DotNetBar.LabelX
    Friend WithEvents Tooltip As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbSucursal As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNuevaVersion As DevComponents.DotNetBar.LabelX
    Friend WithEvents btReImprimir As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbDevMode As DevComponents.DotNetBar.LabelX
    Friend WithEvents btConectarQBO As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btBuscarTransaccion As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btVerificarID As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btAdjuntos As DevComponents.DotNetBar.ButtonItem
End Class
