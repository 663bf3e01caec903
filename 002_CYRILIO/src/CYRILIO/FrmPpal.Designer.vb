Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPpal
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _stateFlag As Boolean

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.stiTabStyle = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiTabAlignment = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiTabSize = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiTextAlignment = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiColor = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiBaseItems = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiCbVisibility = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiCbCustom = New DevComponents.DotNetBar.SuperTabItem()
        Me.stiCloseVisibility = New DevComponents.DotNetBar.SuperTabItem()
        Me.TabPpal = New MetroControls.MetroTabControl()
        Me.Tab0 = New System.Windows.Forms.TabPage()
        Me.btReset = New DevComponents.DotNetBar.ButtonX()
        Me.btBorrar = New DevComponents.DotNetBar.ButtonX()
        Me.MetroTilePanel1 = New DevComponents.DotNetBar.Metro.MetroTilePanel()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.MTGuardarZ = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.MTGaveta = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.MTNoFiscal = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.Tab1 = New System.Windows.Forms.TabPage()
        Me.MetroTilePanel2 = New DevComponents.DotNetBar.Metro.MetroTilePanel()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.XReportTile = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.ZReportTile = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.Tab2 = New System.Windows.Forms.TabPage()
        Me.ckReteIVA = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.cbReportesTipo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbVeriZ = New DevComponents.DotNetBar.LabelX()
        Me.btLibroExcel = New DevComponents.DotNetBar.ButtonX()
        Me.FechaHasta = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.lbHasta = New DevComponents.DotNetBar.LabelX()
        Me.btLibroPantalla = New DevComponents.DotNetBar.ButtonX()
        Me.cbImpresoraFiscal = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.PrinterLabel = New DevComponents.DotNetBar.LabelX()
        Me.FechaDesde = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.lbDesde = New DevComponents.DotNetBar.LabelX()
        Me.Tab3 = New System.Windows.Forms.TabPage()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ZNumberInput = New DevComponents.Editors.IntegerInput()
        Me.ZNumberButton = New DevComponents.DotNetBar.ButtonX()
        Me.Tab4 = New System.Windows.Forms.TabPage()
        Me.lbTotal = New DevComponents.DotNetBar.LabelX()
        Me.lbTAX = New DevComponents.DotNetBar.LabelX()
        Me.lbBase = New DevComponents.DotNetBar.LabelX()
        Me.lbExento = New DevComponents.DotNetBar.LabelX()
        Me.lbNroZ = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.FechaA = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.ZDayButton = New DevComponents.DotNetBar.ButtonX()
        Me.Tab5 = New System.Windows.Forms.TabPage()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.intDesde = New DevComponents.Editors.IntegerInput()
        Me.intHasta = New DevComponents.Editors.IntegerInput()
        Me.dtFechaHasta = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.dtFechaDesde = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.cbTipoBusqueda = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cbTipoDoc = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.NumberButton = New DevComponents.DotNetBar.ButtonX()
        Me.Tab6 = New System.Windows.Forms.TabPage()
        Me.TaxMessageLabel = New DevComponents.DotNetBar.LabelX()
        Me.btnUPTax = New DevComponents.DotNetBar.ButtonX()
        Me.InvoiceTaxALabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.InvoiceTaxRLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.InvoiceTaxGLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.TaxALabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.TaxRLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.TaxGLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.Status = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.StatusLb = New DevComponents.DotNetBar.LabelItem()
        Me.LbEmpre = New DevComponents.DotNetBar.LabelX()
        Me.lbModelo = New DevComponents.DotNetBar.LabelX()
        Me.lbSerial = New DevComponents.DotNetBar.LabelX()
        Me.LBID = New DevComponents.DotNetBar.LabelX()
        Me.List = New System.Windows.Forms.ListBox()
        Me.TxLeer = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BTGuardarZ = New DevComponents.DotNetBar.ButtonX()
        Me.BTZSaver = New DevComponents.DotNetBar.ButtonX()
        Dim StyleManager1 As DevComponents.DotNetBar.StyleManager = New DevComponents.DotNetBar.StyleManager(Me._components)
        Me.TabPpal.SuspendLayout()
        Me.Tab0.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.Tab2.SuspendLayout()
        CType(Me.FechaHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FechaDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab3.SuspendLayout()
        CType(Me.ZNumberInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab4.SuspendLayout()
        CType(Me.FechaA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab5.SuspendLayout()
        CType(Me.intDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.intHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFechaHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFechaDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab6.SuspendLayout()
        Me.SuspendLayout()
        '
        'StyleManager1
        '
        StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
        StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer)))
        '
        'stiTabStyle
        '
        Me.stiTabStyle.GlobalItem = False
        Me.stiTabStyle.Name = "stiTabStyle"
        Me.stiTabStyle.Text = "Tab Style Default"
        Me.stiTabStyle.Tooltip = "Click to use this tab style."
        '
        'stiTabAlignment
        '
        Me.stiTabAlignment.GlobalItem = False
        Me.stiTabAlignment.Name = "stiTabAlignment"
        Me.stiTabAlignment.Text = "Tab Alignment Top"
        Me.stiTabAlignment.Tooltip = "Click to use this Tab Alignment."
        '
        'stiTabSize
        '
        Me.stiTabSize.GlobalItem = False
        Me.stiTabSize.Name = "stiTabSize"
        Me.stiTabSize.Text = "Fixed Size, 100x50"
        Me.stiTabSize.Tooltip = "Click to use this tab size."
        '
        'stiTextAlignment
        '
        Me.stiTextAlignment.GlobalItem = False
        Me.stiTextAlignment.Name = "stiTextAlignment"
        Me.stiTextAlignment.Text = "Text Alignment Center"
        Me.stiTextAlignment.Tooltip = "Click to use this text alignment."
        '
        'stiColor
        '
        Me.stiColor.GlobalItem = False
        Me.stiColor.Name = "stiColor"
        Me.stiColor.Text = "Color Default"
        Me.stiColor.Tooltip = "Click to use this tab color."
        '
        'stiBaseItems
        '
        Me.stiBaseItems.GlobalItem = False
        Me.stiBaseItems.Name = "stiBaseItems"
        Me.stiBaseItems.Text = "Attached Base Items"
        Me.stiBaseItems.Tooltip = "Attached Base Items"
        '
        'stiCbVisibility
        '
        Me.stiCbVisibility.GlobalItem = False
        Me.stiCbVisibility.Name = "stiCbVisibility"
        Me.stiCbVisibility.Text = "Tab Selector Visible, False"
        Me.stiCbVisibility.Tooltip = "Click to use this custom tab visibility"
        '
        'stiCbCustom
        '
        Me.stiCbCustom.GlobalItem = False
        Me.stiCbCustom.Name = "stiCbCustom"
        Me.stiCbCustom.Text = "Custom"
        Me.stiCbCustom.Tooltip = "Click to use custom tab properties setting."
        '
        'stiCloseVisibility
        '
        Me.stiCloseVisibility.GlobalItem = False
        Me.stiCloseVisibility.Name = "stiCloseVisibility"
        Me.stiCloseVisibility.Text = "Close Button On Tab, False"
        Me.stiCloseVisibility.Tooltip = "Click to use this tab close button visibility"
        '
        'TabPpal
        '
        Me.TabPpal.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabPpal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabPpal.BorderColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.TabPpal.Controls.Add(Me.Tab0)
        Me.TabPpal.Controls.Add(Me.Tab1)
        Me.TabPpal.Controls.Add(Me.Tab2)
        Me.TabPpal.Controls.Add(Me.Tab3)
        Me.TabPpal.Controls.Add(Me.Tab4)
        Me.TabPpal.Controls.Add(Me.Tab5)
        Me.TabPpal.Controls.Add(Me.Tab6)
        Me.TabPpal.DoAnimation = True
        Me.TabPpal.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.TabPpal.FontNotSelectedTabs = New System.Drawing.Font("Calibri", 9.0!)
        Me.TabPpal.FontSelectedTab = New System.Drawing.Font("Calibri", 9.0!)
        Me.TabPpal.ForeColor = System.Drawing.Color.Black
        Me.TabPpal.ItemSize = New System.Drawing.Size(44, 120)
        Me.TabPpal.LineColor = System.Drawing.Color.Black
        Me.TabPpal.Location = New System.Drawing.Point(0, 60)
        Me.TabPpal.Multiline = True
        Me.TabPpal.Name = "TabPpal"
        Me.TabPpal.NotSelectedTabColor1 = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.TabPpal.NotSelectedTabColor2 = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.TabPpal.NotSelectedTabColor3 = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.TabPpal.SelectedIndex = 0
        Me.TabPpal.SelectedTabBold = False
        Me.TabPpal.SelectedTabColor1 = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.TabPpal.SelectedTabColor2 = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.TabPpal.SelectedTabColor3 = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.TabPpal.Size = New System.Drawing.Size(554, 316)
        Me.TabPpal.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabPpal.Speed = 9
        Me.TabPpal.TabIndex = 6
        '
        'Tab0
        '
        Me.Tab0.BackColor = System.Drawing.Color.White
        Me.Tab0.Controls.Add(Me.btReset)
        Me.Tab0.Controls.Add(Me.btBorrar)
        Me.Tab0.Controls.Add(Me.MetroTilePanel1)
        Me.Tab0.ForeColor = System.Drawing.Color.Black
        Me.Tab0.Location = New System.Drawing.Point(124, 4)
        Me.Tab0.Name = "Tab0"
        Me.Tab0.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab0.Size = New System.Drawing.Size(426, 308)
        Me.Tab0.TabIndex = 0
        Me.Tab0.Text = "Zeta"
        '
        'btReset
        '
        Me.btReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btReset.Location = New System.Drawing.Point(491, 275)
        Me.btReset.Name = "btReset"
        Me.btReset.Size = New System.Drawing.Size(90, 23)
        Me.btReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btReset.TabIndex = 93
        Me.btReset.Text = " Reset Z"
        Me.btReset.Visible = False
        '
        'btBorrar
        '
        Me.btBorrar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btBorrar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btBorrar.Location = New System.Drawing.Point(491, 246)
        Me.btBorrar.Name = "btBorrar"
        Me.btBorrar.Size = New System.Drawing.Size(90, 23)
        Me.btBorrar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btBorrar.TabIndex = 92
        Me.btBorrar.Text = " Borrar Z"
        Me.btBorrar.Visible = False
        '
        'MetroTilePanel1
        '
        Me.MetroTilePanel1.BackColor = System.Drawing.Color.White
        Me.MetroTilePanel1.BackgroundStyle.Class = "TileGroupPanel"
        Me.MetroTilePanel1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTilePanel1.ContainerControlProcessDialogKey = True
        Me.MetroTilePanel1.DragDropSupport = True
        Me.MetroTilePanel1.ForeColor = System.Drawing.Color.Black
        Me.MetroTilePanel1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.MetroTilePanel1.Location = New System.Drawing.Point(6, 6)
        Me.MetroTilePanel1.Name = "MetroTilePanel1"
        Me.MetroTilePanel1.Size = New System.Drawing.Size(404, 216)
        Me.MetroTilePanel1.TabIndex = 5
        Me.MetroTilePanel1.Text = "MetroTilePanel1"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.MultiLine = True
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MTGuardarZ, Me.MTGaveta, Me.MTNoFiscal})
        Me.ItemContainer1.TitleStyle.Class = "ItemContainerTitle"
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MTGuardarZ
        '
        Me.MTGuardarZ.Name = "MTGuardarZ"
        Me.MTGuardarZ.SymbolColor = System.Drawing.Color.Empty
        Me.MTGuardarZ.Text = "Guardar Z"
        Me.MTGuardarZ.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.MTGuardarZ.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGuardarZ.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGuardarZ.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MTGaveta
        '
        Me.MTGaveta.Name = "MTGaveta"
        Me.MTGaveta.SymbolColor = System.Drawing.Color.Empty
        Me.MTGaveta.Text = "Abrir Caja"
        Me.MTGaveta.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.MTGaveta.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGaveta.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTGaveta.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MTNoFiscal
        '
        Me.MTNoFiscal.Name = "MTNoFiscal"
        Me.MTNoFiscal.SymbolColor = System.Drawing.Color.Empty
        Me.MTNoFiscal.Text = "No Fiscal"
        Me.MTNoFiscal.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.MTNoFiscal.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTNoFiscal.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.MTNoFiscal.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Tab1
        '
        Me.Tab1.BackColor = System.Drawing.Color.White
        Me.Tab1.Controls.Add(Me.MetroTilePanel2)
        Me.Tab1.ForeColor = System.Drawing.Color.Black
        Me.Tab1.Location = New System.Drawing.Point(124, 4)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab1.Size = New System.Drawing.Size(426, 308)
        Me.Tab1.TabIndex = 1
        Me.Tab1.Text = "Informes"
        '
        'MetroTilePanel2
        '
        Me.MetroTilePanel2.BackColor = System.Drawing.Color.White
        Me.MetroTilePanel2.BackgroundStyle.Class = "TileGroupPanel"
        Me.MetroTilePanel2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTilePanel2.ContainerControlProcessDialogKey = True
        Me.MetroTilePanel2.DragDropSupport = True
        Me.MetroTilePanel2.ForeColor = System.Drawing.Color.Black
        Me.MetroTilePanel2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2})
        Me.MetroTilePanel2.Location = New System.Drawing.Point(6, 6)
        Me.MetroTilePanel2.Name = "MetroTilePanel2"
        Me.MetroTilePanel2.Size = New System.Drawing.Size(458, 268)
        Me.MetroTilePanel2.TabIndex = 6
        Me.MetroTilePanel2.Text = "MetroTilePanel2"
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.MultiLine = True
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.XReportTile, Me.ZReportTile})
        Me.ItemContainer2.TitleStyle.Class = "ItemContainerTitle"
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'XReportTile
        '
        Me.XReportTile.Name = "MTRptX"
        Me.XReportTile.SymbolColor = System.Drawing.Color.Empty
        Me.XReportTile.Text = "Reporte X"
        Me.XReportTile.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.XReportTile.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.XReportTile.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.XReportTile.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ZReportTile
        '
        Me.ZReportTile.Name = "MTRptZ"
        Me.ZReportTile.SymbolColor = System.Drawing.Color.Empty
        Me.ZReportTile.Text = "Reporte Z"
        Me.ZReportTile.TileColor = DevComponents.DotNetBar.Metro.eMetroTileColor.Default
        Me.ZReportTile.TileStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.ZReportTile.TileStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.ZReportTile.TileStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Tab2
        '
        Me.Tab2.BackColor = System.Drawing.Color.White
        Me.Tab2.Controls.Add(Me.ckReteIVA)
        Me.Tab2.Controls.Add(Me.LabelX11)
        Me.Tab2.Controls.Add(Me.cbReportesTipo)
        Me.Tab2.Controls.Add(Me.lbVeriZ)
        Me.Tab2.Controls.Add(Me.btLibroExcel)
        Me.Tab2.Controls.Add(Me.FechaHasta)
        Me.Tab2.Controls.Add(Me.lbHasta)
        Me.Tab2.Controls.Add(Me.btLibroPantalla)
        Me.Tab2.Controls.Add(Me.cbImpresoraFiscal)
        Me.Tab2.Controls.Add(Me.PrinterLabel)
        Me.Tab2.Controls.Add(Me.FechaDesde)
        Me.Tab2.Controls.Add(Me.lbDesde)
        Me.Tab2.ForeColor = System.Drawing.Color.Black
        Me.Tab2.Location = New System.Drawing.Point(124, 4)
        Me.Tab2.Name = "Tab2"
        Me.Tab2.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab2.Size = New System.Drawing.Size(426, 308)
        Me.Tab2.TabIndex = 2
        Me.Tab2.Text = "Libro"
        '
        'ckReteIVA
        '
        Me.ckReteIVA.BackColor = System.Drawing.Color.White
        Me.ckReteIVA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckReteIVA.ForeColor = System.Drawing.Color.Black
        Me.ckReteIVA.Location = New System.Drawing.Point(194, 149)
        Me.ckReteIVA.Name = "ckReteIVA"
        Me.ckReteIVA.Size = New System.Drawing.Size(185, 20)
        Me.ckReteIVA.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckReteIVA.TabIndex = 165
        Me.ckReteIVA.Text = "Incluir Retenciones de IVA"
        '
        'LabelX11
        '
        Me.LabelX11.BackColor = System.Drawing.Color.White
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.ForeColor = System.Drawing.Color.Black
        Me.LabelX11.Location = New System.Drawing.Point(110, 33)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(65, 23)
        Me.LabelX11.TabIndex = 74
        Me.LabelX11.Text = "Reporte:"
        '
        'cbReportesTipo
        '
        Me.cbReportesTipo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbReportesTipo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbReportesTipo.DisplayMember = "Text"
        Me.cbReportesTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbReportesTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReportesTipo.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbReportesTipo.ForeColor = System.Drawing.Color.Black
        Me.cbReportesTipo.FormattingEnabled = True
        Me.cbReportesTipo.ItemHeight = 17
        Me.cbReportesTipo.Location = New System.Drawing.Point(194, 33)
        Me.cbReportesTipo.Name = "cbReportesTipo"
        Me.cbReportesTipo.Size = New System.Drawing.Size(185, 23)
        Me.cbReportesTipo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbReportesTipo.TabIndex = 73
        '
        'lbVeriZ
        '
        Me.lbVeriZ.BackColor = System.Drawing.Color.White
        Me.lbVeriZ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbVeriZ.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVeriZ.ForeColor = System.Drawing.Color.Black
        Me.lbVeriZ.Location = New System.Drawing.Point(3, 211)
        Me.lbVeriZ.Name = "lbVeriZ"
        Me.lbVeriZ.Size = New System.Drawing.Size(423, 23)
        Me.lbVeriZ.TabIndex = 72
        Me.lbVeriZ.Text = "Para generar este reporte debe tener registradas CAJAS Z"
        Me.lbVeriZ.TextAlignment = System.Drawing.StringAlignment.Center
        Me.lbVeriZ.Visible = False
        '
        'btLibroExcel
        '
        Me.btLibroExcel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btLibroExcel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btLibroExcel.Location = New System.Drawing.Point(223, 182)
        Me.btLibroExcel.Name = "btLibroExcel"
        Me.btLibroExcel.Size = New System.Drawing.Size(75, 23)
        Me.btLibroExcel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btLibroExcel.TabIndex = 4
        Me.btLibroExcel.Text = "Excel"
        '
        'FechaHasta
        '
        Me.FechaHasta.BackColor = System.Drawing.Color.White
        Me.FechaHasta.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.FechaHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaHasta.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.FechaHasta.ButtonDropDown.Visible = True
        Me.FechaHasta.CustomFormat = "dd-MM-yyyy"
        Me.FechaHasta.ForeColor = System.Drawing.Color.Black
        Me.FechaHasta.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.FechaHasta.IsPopupCalendarOpen = False
        Me.FechaHasta.Location = New System.Drawing.Point(194, 120)
        Me.FechaHasta.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaHasta.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.FechaHasta.MonthCalendar.ClearButtonVisible = True
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.FechaHasta.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaHasta.MonthCalendar.DisplayMonth = New Date(2013, 4, 1, 0, 0, 0, 0)
        Me.FechaHasta.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.FechaHasta.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.FechaHasta.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.FechaHasta.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.FechaHasta.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaHasta.MonthCalendar.TodayButtonVisible = True
        Me.FechaHasta.Name = "FechaHasta"
        Me.FechaHasta.Size = New System.Drawing.Size(93, 23)
        Me.FechaHasta.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.FechaHasta.TabIndex = 2
        '
        'lbHasta
        '
        Me.lbHasta.BackColor = System.Drawing.Color.White
        Me.lbHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbHasta.ForeColor = System.Drawing.Color.Black
        Me.lbHasta.Location = New System.Drawing.Point(110, 119)
        Me.lbHasta.Name = "lbHasta"
        Me.lbHasta.Size = New System.Drawing.Size(65, 23)
        Me.lbHasta.TabIndex = 71
        Me.lbHasta.Text = "Hasta:"
        '
        'btLibroPantalla
        '
        Me.btLibroPantalla.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btLibroPantalla.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btLibroPantalla.Location = New System.Drawing.Point(304, 182)
        Me.btLibroPantalla.Name = "btLibroPantalla"
        Me.btLibroPantalla.Size = New System.Drawing.Size(75, 23)
        Me.btLibroPantalla.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btLibroPantalla.TabIndex = 3
        Me.btLibroPantalla.Text = "Pantalla"
        '
        'cbImpresoraFiscal
        '
        Me.cbImpresoraFiscal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbImpresoraFiscal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbImpresoraFiscal.DisplayMember = "Text"
        Me.cbImpresoraFiscal.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbImpresoraFiscal.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbImpresoraFiscal.ForeColor = System.Drawing.Color.Black
        Me.cbImpresoraFiscal.FormattingEnabled = True
        Me.cbImpresoraFiscal.ItemHeight = 17
        Me.cbImpresoraFiscal.Location = New System.Drawing.Point(194, 62)
        Me.cbImpresoraFiscal.Name = "cbImpresoraFiscal"
        Me.cbImpresoraFiscal.Size = New System.Drawing.Size(106, 23)
        Me.cbImpresoraFiscal.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbImpresoraFiscal.TabIndex = 0
        '
        'PrinterLabel
        '
        Me.PrinterLabel.BackColor = System.Drawing.Color.White
        Me.PrinterLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PrinterLabel.ForeColor = System.Drawing.Color.Black
        Me.PrinterLabel.Location = New System.Drawing.Point(110, 61)
        Me.PrinterLabel.Name = "lbImp"
        Me.PrinterLabel.Size = New System.Drawing.Size(65, 23)
        Me.PrinterLabel.TabIndex = 66
        Me.PrinterLabel.Text = "Impresora:"
        '
        'FechaDesde
        '
        Me.FechaDesde.BackColor = System.Drawing.Color.White
        Me.FechaDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.FechaDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaDesde.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.FechaDesde.ButtonDropDown.Visible = True
        Me.FechaDesde.CustomFormat = "dd-MM-yyyy"
        Me.FechaDesde.ForeColor = System.Drawing.Color.Black
        Me.FechaDesde.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.FechaDesde.IsPopupCalendarOpen = False
        Me.FechaDesde.Location = New System.Drawing.Point(194, 91)
        Me.FechaDesde.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaDesde.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.FechaDesde.MonthCalendar.ClearButtonVisible = True
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.FechaDesde.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaDesde.MonthCalendar.DisplayMonth = New Date(2013, 4, 1, 0, 0, 0, 0)
        Me.FechaDesde.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.FechaDesde.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.FechaDesde.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.FechaDesde.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.FechaDesde.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaDesde.MonthCalendar.TodayButtonVisible = True
        Me.FechaDesde.Name = "FechaDesde"
        Me.FechaDesde.Size = New System.Drawing.Size(93, 23)
        Me.FechaDesde.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.FechaDesde.TabIndex = 1
        '
        'lbDesde
        '
        Me.lbDesde.BackColor = System.Drawing.Color.White
        Me.lbDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDesde.ForeColor = System.Drawing.Color.Black
        Me.lbDesde.Location = New System.Drawing.Point(110, 90)
        Me.lbDesde.Name = "lbDesde"
        Me.lbDesde.Size = New System.Drawing.Size(65, 23)
        Me.lbDesde.TabIndex = 65
        Me.lbDesde.Text = "Desde:"
        '
        'Tab3
        '
        Me.Tab3.BackColor = System.Drawing.Color.White
        Me.Tab3.Controls.Add(Me.LabelX3)
        Me.Tab3.Controls.Add(Me.ZNumberInput)
        Me.Tab3.Controls.Add(Me.ZNumberButton)
        Me.Tab3.ForeColor = System.Drawing.Color.Black
        Me.Tab3.Location = New System.Drawing.Point(124, 4)
        Me.Tab3.Name = "Tab3"
        Me.Tab3.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab3.Size = New System.Drawing.Size(426, 308)
        Me.Tab3.TabIndex = 3
        Me.Tab3.Text = "ZxNumero"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(155, 51)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(52, 23)
        Me.LabelX3.TabIndex = 85
        Me.LabelX3.Text = "No Z:"
        '
        'ZNumberInput
        '
        Me.ZNumberInput.BackColor = System.Drawing.Color.White
        Me.ZNumberInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ZNumberInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ZNumberInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ZNumberInput.FieldNavigation = DevComponents.Editors.eInputFieldNavigation.Permissive
        Me.ZNumberInput.ForeColor = System.Drawing.Color.Black
        Me.ZNumberInput.Location = New System.Drawing.Point(155, 81)
        Me.ZNumberInput.MouseWheelValueChangeEnabled = False
        Me.ZNumberInput.Name = "TxNumZ"
        Me.ZNumberInput.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ZNumberInput.Size = New System.Drawing.Size(116, 23)
        Me.ZNumberInput.TabIndex = 0
        '
        'ZNumberButton
        '
        Me.ZNumberButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ZNumberButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ZNumberButton.Location = New System.Drawing.Point(196, 110)
        Me.ZNumberButton.Name = "BtZNum"
        Me.ZNumberButton.Size = New System.Drawing.Size(75, 23)
        Me.ZNumberButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ZNumberButton.TabIndex = 1
        Me.ZNumberButton.Text = "Buscar"
        '
        'Tab4
        '
        Me.Tab4.BackColor = System.Drawing.Color.White
        Me.Tab4.Controls.Add(Me.lbTotal)
        Me.Tab4.Controls.Add(Me.lbTAX)
        Me.Tab4.Controls.Add(Me.lbBase)
        Me.Tab4.Controls.Add(Me.lbExento)
        Me.Tab4.Controls.Add(Me.lbNroZ)
        Me.Tab4.Controls.Add(Me.LabelX9)
        Me.Tab4.Controls.Add(Me.LabelX5)
        Me.Tab4.Controls.Add(Me.LabelX4)
        Me.Tab4.Controls.Add(Me.LabelX2)
        Me.Tab4.Controls.Add(Me.LabelX1)
        Me.Tab4.Controls.Add(Me.LabelX6)
        Me.Tab4.Controls.Add(Me.FechaA)
        Me.Tab4.Controls.Add(Me.ZDayButton)
        Me.Tab4.ForeColor = System.Drawing.Color.Black
        Me.Tab4.Location = New System.Drawing.Point(124, 4)
        Me.Tab4.Name = "Tab4"
        Me.Tab4.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab4.Size = New System.Drawing.Size(426, 308)
        Me.Tab4.TabIndex = 4
        Me.Tab4.Text = "ZxDia"
        '
        'lbTotal
        '
        Me.lbTotal.BackColor = System.Drawing.Color.White
        Me.lbTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotal.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.ForeColor = System.Drawing.Color.Black
        Me.lbTotal.Location = New System.Drawing.Point(214, 201)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbTotal.Size = New System.Drawing.Size(101, 15)
        Me.lbTotal.TabIndex = 99
        Me.lbTotal.Text = "0.00"
        '
        'lbTAX
        '
        Me.lbTAX.BackColor = System.Drawing.Color.White
        Me.lbTAX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTAX.ForeColor = System.Drawing.Color.Black
        Me.lbTAX.Location = New System.Drawing.Point(214, 178)
        Me.lbTAX.Name = "lbTAX"
        Me.lbTAX.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbTAX.Size = New System.Drawing.Size(101, 15)
        Me.lbTAX.TabIndex = 98
        Me.lbTAX.Text = "0.00"
        '
        'lbBase
        '
        Me.lbBase.BackColor = System.Drawing.Color.White
        Me.lbBase.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbBase.ForeColor = System.Drawing.Color.Black
        Me.lbBase.Location = New System.Drawing.Point(214, 155)
        Me.lbBase.Name = "lbBase"
        Me.lbBase.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbBase.Size = New System.Drawing.Size(101, 15)
        Me.lbBase.TabIndex = 95
        Me.lbBase.Text = "0.00"
        '
        'lbExento
        '
        Me.lbExento.BackColor = System.Drawing.Color.White
        Me.lbExento.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbExento.ForeColor = System.Drawing.Color.Black
        Me.lbExento.Location = New System.Drawing.Point(214, 132)
        Me.lbExento.Name = "lbExento"
        Me.lbExento.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbExento.Size = New System.Drawing.Size(101, 15)
        Me.lbExento.TabIndex = 96
        Me.lbExento.Text = "0.00"
        '
        'lbNroZ
        '
        Me.lbNroZ.BackColor = System.Drawing.Color.White
        Me.lbNroZ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNroZ.ForeColor = System.Drawing.Color.Black
        Me.lbNroZ.Location = New System.Drawing.Point(214, 109)
        Me.lbNroZ.Name = "lbNroZ"
        Me.lbNroZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbNroZ.Size = New System.Drawing.Size(101, 15)
        Me.lbNroZ.TabIndex = 97
        Me.lbNroZ.Text = "n/D"
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(124, 201)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(87, 15)
        Me.LabelX9.TabIndex = 94
        Me.LabelX9.Text = "Total:"
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(124, 178)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(84, 15)
        Me.LabelX5.TabIndex = 93
        Me.LabelX5.Text = "Impuesto:"
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(124, 155)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(87, 15)
        Me.LabelX4.TabIndex = 92
        Me.LabelX4.Text = "Base Impon:"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(124, 132)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(56, 15)
        Me.LabelX2.TabIndex = 92
        Me.LabelX2.Text = "Exento:"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(124, 109)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(56, 15)
        Me.LabelX1.TabIndex = 92
        Me.LabelX1.Text = "No Z:"
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(167, 50)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(52, 23)
        Me.LabelX6.TabIndex = 92
        Me.LabelX6.Text = "Fecha:"
        '
        'FechaA
        '
        Me.FechaA.BackColor = System.Drawing.Color.White
        Me.FechaA.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.FechaA.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaA.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.FechaA.ButtonDropDown.Visible = True
        Me.FechaA.ForeColor = System.Drawing.Color.Black
        Me.FechaA.IsPopupCalendarOpen = False
        Me.FechaA.Location = New System.Drawing.Point(219, 50)
        Me.FechaA.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaA.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.FechaA.MonthCalendar.ClearButtonVisible = True
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.FechaA.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaA.MonthCalendar.DisplayMonth = New Date(2013, 4, 1, 0, 0, 0, 0)
        Me.FechaA.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.FechaA.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.FechaA.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.FechaA.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.FechaA.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FechaA.MonthCalendar.TodayButtonVisible = True
        Me.FechaA.Name = "FechaA"
        Me.FechaA.Size = New System.Drawing.Size(93, 23)
        Me.FechaA.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.FechaA.TabIndex = 1
        '
        'ZDayButton
        '
        Me.ZDayButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ZDayButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ZDayButton.Location = New System.Drawing.Point(238, 82)
        Me.ZDayButton.Name = "btZDia"
        Me.ZDayButton.Size = New System.Drawing.Size(75, 23)
        Me.ZDayButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ZDayButton.TabIndex = 2
        Me.ZDayButton.Text = "Buscar"
        '
        'Tab5
        '
        Me.Tab5.BackColor = System.Drawing.Color.White
        Me.Tab5.Controls.Add(Me.LabelX18)
        Me.Tab5.Controls.Add(Me.LabelX16)
        Me.Tab5.Controls.Add(Me.intDesde)
        Me.Tab5.Controls.Add(Me.intHasta)
        Me.Tab5.Controls.Add(Me.dtFechaHasta)
        Me.Tab5.Controls.Add(Me.dtFechaDesde)
        Me.Tab5.Controls.Add(Me.cbTipoBusqueda)
        Me.Tab5.Controls.Add(Me.cbTipoDoc)
        Me.Tab5.Controls.Add(Me.LabelX8)
        Me.Tab5.Controls.Add(Me.LabelX7)
        Me.Tab5.Controls.Add(Me.NumberButton)
        Me.Tab5.ForeColor = System.Drawing.Color.Black
        Me.Tab5.Location = New System.Drawing.Point(124, 4)
        Me.Tab5.Name = "Tab5"
        Me.Tab5.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab5.Size = New System.Drawing.Size(426, 308)
        Me.Tab5.TabIndex = 5
        Me.Tab5.Text = "ZxAlcance"
        '
        'LabelX18
        '
        Me.LabelX18.BackColor = System.Drawing.Color.White
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.ForeColor = System.Drawing.Color.Black
        Me.LabelX18.Location = New System.Drawing.Point(119, 49)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(64, 23)
        Me.LabelX18.TabIndex = 103
        Me.LabelX18.Text = "Tipo Doc:"
        '
        'LabelX16
        '
        Me.LabelX16.BackColor = System.Drawing.Color.White
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.ForeColor = System.Drawing.Color.Black
        Me.LabelX16.Location = New System.Drawing.Point(119, 79)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(64, 23)
        Me.LabelX16.TabIndex = 102
        Me.LabelX16.Text = "Tipo Busqueda:"
        '
        'intDesde
        '
        Me.intDesde.BackColor = System.Drawing.Color.White
        Me.intDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.intDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.intDesde.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.intDesde.FieldNavigation = DevComponents.Editors.eInputFieldNavigation.Permissive
        Me.intDesde.ForeColor = System.Drawing.Color.Black
        Me.intDesde.Location = New System.Drawing.Point(189, 108)
        Me.intDesde.MinValue = 0
        Me.intDesde.MouseWheelValueChangeEnabled = False
        Me.intDesde.Name = "intDesde"
        Me.intDesde.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.intDesde.Size = New System.Drawing.Size(131, 23)
        Me.intDesde.TabIndex = 0
        '
        'intHasta
        '
        Me.intHasta.BackColor = System.Drawing.Color.White
        Me.intHasta.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Dot
        Me.intHasta.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.intHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.intHasta.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.intHasta.FieldNavigation = DevComponents.Editors.eInputFieldNavigation.Permissive
        Me.intHasta.ForeColor = System.Drawing.Color.Black
        Me.intHasta.Location = New System.Drawing.Point(189, 137)
        Me.intHasta.MinValue = 0
        Me.intHasta.MouseWheelValueChangeEnabled = False
        Me.intHasta.Name = "intHasta"
        Me.intHasta.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.intHasta.Size = New System.Drawing.Size(131, 23)
        Me.intHasta.TabIndex = 1
        '
        'dtFechaHasta
        '
        Me.dtFechaHasta.BackColor = System.Drawing.Color.White
        Me.dtFechaHasta.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtFechaHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaHasta.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.dtFechaHasta.ButtonDropDown.Visible = True
        Me.dtFechaHasta.ForeColor = System.Drawing.Color.Black
        Me.dtFechaHasta.IsPopupCalendarOpen = False
        Me.dtFechaHasta.Location = New System.Drawing.Point(189, 137)
        Me.dtFechaHasta.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaHasta.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtFechaHasta.MonthCalendar.ClearButtonVisible = True
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtFechaHasta.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaHasta.MonthCalendar.DisplayMonth = New Date(2013, 4, 1, 0, 0, 0, 0)
        Me.dtFechaHasta.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.dtFechaHasta.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.dtFechaHasta.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtFechaHasta.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.dtFechaHasta.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaHasta.MonthCalendar.TodayButtonVisible = True
        Me.dtFechaHasta.Name = "dtFechaHasta"
        Me.dtFechaHasta.Size = New System.Drawing.Size(93, 23)
        Me.dtFechaHasta.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtFechaHasta.TabIndex = 101
        Me.dtFechaHasta.Visible = False
        '
        'dtFechaDesde
        '
        Me.dtFechaDesde.BackColor = System.Drawing.Color.White
        Me.dtFechaDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtFechaDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaDesde.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.dtFechaDesde.ButtonDropDown.Visible = True
        Me.dtFechaDesde.ForeColor = System.Drawing.Color.Black
        Me.dtFechaDesde.IsPopupCalendarOpen = False
        Me.dtFechaDesde.Location = New System.Drawing.Point(189, 108)
        Me.dtFechaDesde.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaDesde.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtFechaDesde.MonthCalendar.ClearButtonVisible = True
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtFechaDesde.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaDesde.MonthCalendar.DisplayMonth = New Date(2013, 4, 1, 0, 0, 0, 0)
        Me.dtFechaDesde.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.dtFechaDesde.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.dtFechaDesde.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtFechaDesde.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.dtFechaDesde.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtFechaDesde.MonthCalendar.TodayButtonVisible = True
        Me.dtFechaDesde.Name = "dtFechaDesde"
        Me.dtFechaDesde.Size = New System.Drawing.Size(93, 23)
        Me.dtFechaDesde.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtFechaDesde.TabIndex = 100
        Me.dtFechaDesde.Visible = False
        '
        'cbTipoBusqueda
        '
        Me.cbTipoBusqueda.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbTipoBusqueda.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTipoBusqueda.DisplayMember = "Text"
        Me.cbTipoBusqueda.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipoBusqueda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoBusqueda.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoBusqueda.ForeColor = System.Drawing.Color.Black
        Me.cbTipoBusqueda.FormattingEnabled = True
        Me.cbTipoBusqueda.ItemHeight = 17
        Me.cbTipoBusqueda.Location = New System.Drawing.Point(189, 79)
        Me.cbTipoBusqueda.Name = "cbTipoBusqueda"
        Me.cbTipoBusqueda.Size = New System.Drawing.Size(131, 23)
        Me.cbTipoBusqueda.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTipoBusqueda.TabIndex = 99
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbTipoDoc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTipoDoc.DisplayMember = "Text"
        Me.cbTipoDoc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDoc.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoDoc.ForeColor = System.Drawing.Color.Black
        Me.cbTipoDoc.FormattingEnabled = True
        Me.cbTipoDoc.ItemHeight = 17
        Me.cbTipoDoc.Location = New System.Drawing.Point(189, 49)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.Size = New System.Drawing.Size(131, 23)
        Me.cbTipoDoc.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbTipoDoc.TabIndex = 97
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(119, 137)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(64, 23)
        Me.LabelX8.TabIndex = 96
        Me.LabelX8.Text = "Hasta:"
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(119, 108)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(64, 23)
        Me.LabelX7.TabIndex = 95
        Me.LabelX7.Text = "Desde:"
        '
        'NumberButton
        '
        Me.NumberButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.NumberButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.NumberButton.Location = New System.Drawing.Point(245, 166)
        Me.NumberButton.Name = "btANro"
        Me.NumberButton.Size = New System.Drawing.Size(75, 23)
        Me.NumberButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.NumberButton.TabIndex = 2
        Me.NumberButton.Text = "Buscar"
        '
        'Tab6
        '
        Me.Tab6.BackColor = System.Drawing.Color.White
        Me.Tab6.Controls.Add(Me.TaxMessageLabel)
        Me.Tab6.Controls.Add(Me.btnUPTax)
        Me.Tab6.Controls.Add(Me.InvoiceTaxALabel)
        Me.Tab6.Controls.Add(Me.LabelX14)
        Me.Tab6.Controls.Add(Me.InvoiceTaxRLabel)
        Me.Tab6.Controls.Add(Me.LabelX17)
        Me.Tab6.Controls.Add(Me.InvoiceTaxGLabel)
        Me.Tab6.Controls.Add(Me.LabelX19)
        Me.Tab6.Controls.Add(Me.LabelX20)
        Me.Tab6.Controls.Add(Me.TaxALabel)
        Me.Tab6.Controls.Add(Me.LabelX15)
        Me.Tab6.Controls.Add(Me.TaxRLabel)
        Me.Tab6.Controls.Add(Me.LabelX13)
        Me.Tab6.Controls.Add(Me.TaxGLabel)
        Me.Tab6.Controls.Add(Me.LabelX12)
        Me.Tab6.Controls.Add(Me.LabelX10)
        Me.Tab6.ForeColor = System.Drawing.Color.Black
        Me.Tab6.Location = New System.Drawing.Point(124, 4)
        Me.Tab6.Name = "Tab6"
        Me.Tab6.Size = New System.Drawing.Size(426, 308)
        Me.Tab6.TabIndex = 6
        Me.Tab6.Text = "IVA"
        '
        'TaxMessageLabel
        '
        Me.TaxMessageLabel.BackColor = System.Drawing.Color.White
        Me.TaxMessageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TaxMessageLabel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TaxMessageLabel.ForeColor = System.Drawing.Color.Black
        Me.TaxMessageLabel.Location = New System.Drawing.Point(222, 137)
        Me.TaxMessageLabel.Name = "lblMsgTAX"
        Me.TaxMessageLabel.Size = New System.Drawing.Size(191, 63)
        Me.TaxMessageLabel.TabIndex = 108
        Me.TaxMessageLabel.Text = "..."
        Me.TaxMessageLabel.Visible = False
        Me.TaxMessageLabel.WordWrap = True
        '
        'btnUPTax
        '
        Me.btnUPTax.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnUPTax.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnUPTax.Location = New System.Drawing.Point(274, 269)
        Me.btnUPTax.Name = "btnUPTax"
        Me.btnUPTax.Size = New System.Drawing.Size(144, 36)
        Me.btnUPTax.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnUPTax.TabIndex = 107
        Me.btnUPTax.Text = "Actualizar Impuestos"
        '
        'InvoiceTaxALabel
        '
        Me.InvoiceTaxALabel.BackColor = System.Drawing.Color.White
        Me.InvoiceTaxALabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InvoiceTaxALabel.ForeColor = System.Drawing.Color.Black
        Me.InvoiceTaxALabel.Location = New System.Drawing.Point(109, 182)
        Me.InvoiceTaxALabel.Name = "lblIFA"
        Me.InvoiceTaxALabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.InvoiceTaxALabel.Size = New System.Drawing.Size(101, 15)
        Me.InvoiceTaxALabel.TabIndex = 104
        Me.InvoiceTaxALabel.Text = "n/D"
        '
        'LabelX14
        '
        Me.LabelX14.BackColor = System.Drawing.Color.White
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.ForeColor = System.Drawing.Color.Black
        Me.LabelX14.Location = New System.Drawing.Point(19, 182)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(56, 15)
        Me.LabelX14.TabIndex = 101
        Me.LabelX14.Text = "% Ahora:"
        '
        'InvoiceTaxRLabel
        '
        Me.InvoiceTaxRLabel.BackColor = System.Drawing.Color.White
        Me.InvoiceTaxRLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InvoiceTaxRLabel.ForeColor = System.Drawing.Color.Black
        Me.InvoiceTaxRLabel.Location = New System.Drawing.Point(109, 161)
        Me.InvoiceTaxRLabel.Name = "lblIFR"
        Me.InvoiceTaxRLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.InvoiceTaxRLabel.Size = New System.Drawing.Size(101, 15)
        Me.InvoiceTaxRLabel.TabIndex = 105
        Me.InvoiceTaxRLabel.Text = "n/D"
        '
        'LabelX17
        '
        Me.LabelX17.BackColor = System.Drawing.Color.White
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.ForeColor = System.Drawing.Color.Black
        Me.LabelX17.Location = New System.Drawing.Point(19, 161)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(56, 15)
        Me.LabelX17.TabIndex = 102
        Me.LabelX17.Text = "% Reduc:"
        '
        'InvoiceTaxGLabel
        '
        Me.InvoiceTaxGLabel.BackColor = System.Drawing.Color.White
        Me.InvoiceTaxGLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InvoiceTaxGLabel.ForeColor = System.Drawing.Color.Black
        Me.InvoiceTaxGLabel.Location = New System.Drawing.Point(109, 140)
        Me.InvoiceTaxGLabel.Name = "lblIFG"
        Me.InvoiceTaxGLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.InvoiceTaxGLabel.Size = New System.Drawing.Size(101, 15)
        Me.InvoiceTaxGLabel.TabIndex = 106
        Me.InvoiceTaxGLabel.Text = "n/D"
        '
        'LabelX19
        '
        Me.LabelX19.BackColor = System.Drawing.Color.White
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.ForeColor = System.Drawing.Color.Black
        Me.LabelX19.Location = New System.Drawing.Point(19, 140)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(56, 15)
        Me.LabelX19.TabIndex = 103
        Me.LabelX19.Text = "% General:"
        '
        'LabelX20
        '
        Me.LabelX20.BackColor = System.Drawing.Color.White
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX20.ForeColor = System.Drawing.Color.Black
        Me.LabelX20.Location = New System.Drawing.Point(10, 111)
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Size = New System.Drawing.Size(408, 23)
        Me.LabelX20.TabIndex = 100
        Me.LabelX20.Text = "Impuestos Recientes:"
        Me.LabelX20.Visible = False
        '
        'TaxALabel
        '
        Me.TaxALabel.BackColor = System.Drawing.Color.White
        Me.TaxALabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TaxALabel.ForeColor = System.Drawing.Color.Black
        Me.TaxALabel.Location = New System.Drawing.Point(107, 74)
        Me.TaxALabel.Name = "lblA"
        Me.TaxALabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TaxALabel.Size = New System.Drawing.Size(101, 15)
        Me.TaxALabel.TabIndex = 99
        Me.TaxALabel.Text = "n/D"
        '
        'LabelX15
        '
        Me.LabelX15.BackColor = System.Drawing.Color.White
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.ForeColor = System.Drawing.Color.Black
        Me.LabelX15.Location = New System.Drawing.Point(17, 74)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(56, 15)
        Me.LabelX15.TabIndex = 98
        Me.LabelX15.Text = "% Ahora:"
        '
        'TaxRLabel
        '
        Me.TaxRLabel.BackColor = System.Drawing.Color.White
        Me.TaxRLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TaxRLabel.ForeColor = System.Drawing.Color.Black
        Me.TaxRLabel.Location = New System.Drawing.Point(107, 53)
        Me.TaxRLabel.Name = "lblR"
        Me.TaxRLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TaxRLabel.Size = New System.Drawing.Size(101, 15)
        Me.TaxRLabel.TabIndex = 99
        Me.TaxRLabel.Text = "n/D"
        '
        'LabelX13
        '
        Me.LabelX13.BackColor = System.Drawing.Color.White
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.ForeColor = System.Drawing.Color.Black
        Me.LabelX13.Location = New System.Drawing.Point(17, 53)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(56, 15)
        Me.LabelX13.TabIndex = 98
        Me.LabelX13.Text = "% Reduc:"
        '
        'TaxGLabel
        '
        Me.TaxGLabel.BackColor = System.Drawing.Color.White
        Me.TaxGLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TaxGLabel.ForeColor = System.Drawing.Color.Black
        Me.TaxGLabel.Location = New System.Drawing.Point(107, 32)
        Me.TaxGLabel.Name = "lblG"
        Me.TaxGLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TaxGLabel.Size = New System.Drawing.Size(101, 15)
        Me.TaxGLabel.TabIndex = 99
        Me.TaxGLabel.Text = "n/D"
        '
        'LabelX12
        '
        Me.LabelX12.BackColor = System.Drawing.Color.White
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.ForeColor = System.Drawing.Color.Black
        Me.LabelX12.Location = New System.Drawing.Point(17, 32)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(56, 15)
        Me.LabelX12.TabIndex = 98
        Me.LabelX12.Text = "% General:"
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.White
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(10, 3)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(405, 23)
        Me.LabelX10.TabIndex = 73
        Me.LabelX10.Text = "TAX General:"
        Me.LabelX10.Visible = False
        '
        'Status
        '
        Me.Status.BackColor = System.Drawing.Color.White
        Me.Status.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Status.ContainerControlProcessDialogKey = True
        Me.Status.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Status.DragDropSupport = True
        Me.Status.Font = New System.Drawing.Font("Calibri", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.ForeColor = System.Drawing.Color.Black
        Me.Status.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.StatusLb})
        Me.Status.Location = New System.Drawing.Point(0, 384)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(559, 27)
        Me.Status.TabIndex = 27
        Me.Status.Text = "Status"
        '
        'StatusLb
        '
        Me.StatusLb.Name = "StatusLb"
        '
        'LbEmpre
        '
        Me.LbEmpre.BackColor = System.Drawing.Color.Transparent
        Me.LbEmpre.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LbEmpre.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbEmpre.ForeColor = System.Drawing.Color.Black
        Me.LbEmpre.Location = New System.Drawing.Point(12, 12)
        Me.LbEmpre.Name = "LbEmpre"
        Me.LbEmpre.Size = New System.Drawing.Size(530, 23)
        Me.LbEmpre.TabIndex = 67
        Me.LbEmpre.Text = "..."
        '
        'lbModelo
        '
        Me.lbModelo.BackColor = System.Drawing.Color.Transparent
        Me.lbModelo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbModelo.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbModelo.ForeColor = System.Drawing.Color.Black
        Me.lbModelo.Location = New System.Drawing.Point(124, 31)
        Me.lbModelo.Name = "lbModelo"
        Me.lbModelo.Size = New System.Drawing.Size(157, 23)
        Me.lbModelo.TabIndex = 68
        Me.lbModelo.Text = "..."
        Me.lbModelo.WordWrap = True
        '
        'lbSerial
        '
        Me.lbSerial.BackColor = System.Drawing.Color.Transparent
        Me.lbSerial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbSerial.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSerial.ForeColor = System.Drawing.Color.Black
        Me.lbSerial.Location = New System.Drawing.Point(287, 31)
        Me.lbSerial.Name = "lbSerial"
        Me.lbSerial.Size = New System.Drawing.Size(250, 23)
        Me.lbSerial.TabIndex = 69
        Me.lbSerial.Text = "..."
        Me.lbSerial.WordWrap = True
        '
        'LBID
        '
        Me.LBID.BackColor = System.Drawing.Color.Transparent
        Me.LBID.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LBID.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBID.ForeColor = System.Drawing.Color.Black
        Me.LBID.Location = New System.Drawing.Point(12, 31)
        Me.LBID.Name = "LBID"
        Me.LBID.Size = New System.Drawing.Size(106, 23)
        Me.LBID.TabIndex = 70
        Me.LBID.Text = "Serial"
        '
        'List
        '
        Me.List.BackColor = System.Drawing.Color.White
        Me.List.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List.ForeColor = System.Drawing.Color.Black
        Me.List.FormattingEnabled = True
        Me.List.Location = New System.Drawing.Point(560, 64)
        Me.List.Name = "List"
        Me.List.Size = New System.Drawing.Size(307, 212)
        Me.List.TabIndex = 71
        '
        'TxLeer
        '
        Me.TxLeer.BackColor = System.Drawing.Color.White
        Me.TxLeer.Border.Class = "CaptionTextBoxBorder"
        Me.TxLeer.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxLeer.DisabledBackColor = System.Drawing.Color.White
        Me.TxLeer.ForeColor = System.Drawing.Color.Black
        Me.TxLeer.Location = New System.Drawing.Point(630, 282)
        Me.TxLeer.MaxLength = 60
        Me.TxLeer.Name = "TxLeer"
        Me.TxLeer.Size = New System.Drawing.Size(156, 22)
        Me.TxLeer.TabIndex = 91
        '
        'BTGuardarZ
        '
        Me.BTGuardarZ.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BTGuardarZ.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BTGuardarZ.Location = New System.Drawing.Point(792, 282)
        Me.BTGuardarZ.Name = "BTGuardarZ"
        Me.BTGuardarZ.Size = New System.Drawing.Size(75, 23)
        Me.BTGuardarZ.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BTGuardarZ.TabIndex = 90
        Me.BTGuardarZ.Text = "Leer"
        '
        'BTZSaver
        '
        Me.BTZSaver.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BTZSaver.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BTZSaver.Location = New System.Drawing.Point(711, 311)
        Me.BTZSaver.Name = "BTZSaver"
        Me.BTZSaver.Size = New System.Drawing.Size(156, 23)
        Me.BTZSaver.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BTZSaver.TabIndex = 89
        Me.BTZSaver.Text = "Guardar Documento Z"
        '
        'FrmPpal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.Licensing.AppResources.sazrp2
        Me.ClientSize = New System.Drawing.Size(559, 411)
        Me.Controls.Add(Me.TxLeer)
        Me.Controls.Add(Me.BTGuardarZ)
        Me.Controls.Add(Me.BTZSaver)
        Me.Controls.Add(Me.List)
        Me.Controls.Add(Me.LBID)
        Me.Controls.Add(Me.lbSerial)
        Me.Controls.Add(Me.lbModelo)
        Me.Controls.Add(Me.LbEmpre)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.TabPpal)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmPpal"
        Me.SettingsButtonText = "Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FP Manager"
        Me.TabPpal.ResumeLayout(False)
        Me.Tab0.ResumeLayout(False)
        Me.Tab1.ResumeLayout(False)
        Me.Tab2.ResumeLayout(False)
        CType(Me.FechaHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FechaDesde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab3.ResumeLayout(False)
        CType(Me.ZNumberInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab4.ResumeLayout(False)
        CType(Me.FechaA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab5.ResumeLayout(False)
        CType(Me.intDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.intHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFechaHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFechaDesde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
