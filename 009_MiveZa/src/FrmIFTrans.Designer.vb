<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmIFTrans
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btVer = New DevComponents.DotNetBar.ButtonX()
        Me.dgvIFTransH = New System.Windows.Forms.DataGridView()
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.dtDesde = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.dtHasta = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.dgvIFTransD = New System.Windows.Forms.DataGridView()
        Me.lbItems = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lbMonto = New DevComponents.DotNetBar.LabelX()
        Me.lbDescuento = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbExento = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.lbBaseImpo = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.lbTotal = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.lbNumero = New DevComponents.DotNetBar.LabelX()
        Me.lbNumeroZ = New DevComponents.DotNetBar.LabelX()
        Me.lbHaciendaFecha = New DevComponents.DotNetBar.LabelX()
        Me.lbHaciendaRespuesta = New DevComponents.DotNetBar.LabelX()
        Me.lb011214 = New DevComponents.DotNetBar.LabelX()
        Me.lbWSRespuesta = New DevComponents.DotNetBar.LabelX()
        Me.btOpenAuditoria = New DevComponents.DotNetBar.ButtonX()
        Me.btGetAuditoria = New DevComponents.DotNetBar.ButtonX()
        CType(Me.dgvIFTransH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvIFTransD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btVer
        '
        Me.btVer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btVer.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btVer.Location = New System.Drawing.Point(300, 6)
        Me.btVer.Name = "btVer"
        Me.btVer.Size = New System.Drawing.Size(75, 23)
        Me.btVer.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btVer.TabIndex = 78
        Me.btVer.Text = "Ver"
        '
        'dgvIFTransH
        '
        Me.dgvIFTransH.AllowUserToAddRows = False
        Me.dgvIFTransH.AllowUserToDeleteRows = False
        Me.dgvIFTransH.AllowUserToOrderColumns = True
        Me.dgvIFTransH.AllowUserToResizeColumns = False
        Me.dgvIFTransH.AllowUserToResizeRows = False
        Me.dgvIFTransH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvIFTransH.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvIFTransH.BackgroundColor = System.Drawing.Color.White
        Me.dgvIFTransH.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvIFTransH.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvIFTransH.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvIFTransH.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgvIFTransH.Location = New System.Drawing.Point(12, 35)
        Me.dgvIFTransH.MultiSelect = False
        Me.dgvIFTransH.Name = "dgvIFTransH"
        Me.dgvIFTransH.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvIFTransH.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIFTransH.Size = New System.Drawing.Size(984, 214)
        Me.dgvIFTransH.TabIndex = 80
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.White
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.FontBold = True
        Me.label.ForeColor = System.Drawing.Color.Black
        Me.label.Location = New System.Drawing.Point(12, 6)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(40, 23)
        Me.label.TabIndex = 79
        Me.label.Text = "Desde"
        '
        'dtDesde
        '
        Me.dtDesde.BackColor = System.Drawing.Color.White
        Me.dtDesde.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtDesde.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.dtDesde.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDownArrow
        Me.dtDesde.ButtonDropDown.Visible = True
        Me.dtDesde.CustomFormat = "dd/MM/yyyy hh:mm tt"
        Me.dtDesde.ForeColor = System.Drawing.Color.Black
        Me.dtDesde.Format = DevComponents.Editors.eDateTimePickerFormat.[Custom]
        Me.dtDesde.IsPopupCalendarOpen = False
        Me.dtDesde.Location = New System.Drawing.Point(58, 6)
        '
        '
        '
        Me.dtDesde.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.dtDesde.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtDesde.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtDesde.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtDesde.MonthCalendar.DisplayMonth = New Date(2015, 12, 1, 0, 0, 0, 0)
        Me.dtDesde.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        '
        '
        '
        Me.dtDesde.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground2
        Me.dtDesde.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtDesde.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.dtDesde.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtDesde.MonthCalendar.TodayButtonVisible = True
        Me.dtDesde.Name = "dtDesde"
        Me.dtDesde.Size = New System.Drawing.Size(82, 22)
        Me.dtDesde.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtDesde.TabIndex = 81
        '
        'dtHasta
        '
        Me.dtHasta.BackColor = System.Drawing.Color.White
        Me.dtHasta.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtHasta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.dtHasta.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDownArrow
        Me.dtHasta.ButtonDropDown.Visible = True
        Me.dtHasta.CustomFormat = "dd/MM/yyyy hh:mm tt"
        Me.dtHasta.ForeColor = System.Drawing.Color.Black
        Me.dtHasta.Format = DevComponents.Editors.eDateTimePickerFormat.[Custom]
        Me.dtHasta.IsPopupCalendarOpen = False
        Me.dtHasta.Location = New System.Drawing.Point(192, 6)
        '
        '
        '
        Me.dtHasta.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.dtHasta.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtHasta.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtHasta.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtHasta.MonthCalendar.DisplayMonth = New Date(2015, 12, 1, 0, 0, 0, 0)
        Me.dtHasta.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        '
        '
        '
        Me.dtHasta.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground2
        Me.dtHasta.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtHasta.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.dtHasta.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtHasta.MonthCalendar.TodayButtonVisible = True
        Me.dtHasta.Name = "dtHasta"
        Me.dtHasta.Size = New System.Drawing.Size(82, 22)
        Me.dtHasta.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtHasta.TabIndex = 82
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.FontBold = True
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(146, 6)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(40, 23)
        Me.LabelX1.TabIndex = 83
        Me.LabelX1.Text = "Hasta"
        '
        'dgvIFTransD
        '
        Me.dgvIFTransD.AllowUserToAddRows = False
        Me.dgvIFTransD.AllowUserToDeleteRows = False
        Me.dgvIFTransD.AllowUserToOrderColumns = True
        Me.dgvIFTransD.AllowUserToResizeColumns = False
        Me.dgvIFTransD.AllowUserToResizeRows = False
        Me.dgvIFTransD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvIFTransD.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvIFTransD.BackgroundColor = System.Drawing.Color.White
        Me.dgvIFTransD.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvIFTransD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvIFTransD.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvIFTransD.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgvIFTransD.Location = New System.Drawing.Point(12, 277)
        Me.dgvIFTransD.MultiSelect = False
        Me.dgvIFTransD.Name = "dgvIFTransD"
        Me.dgvIFTransD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvIFTransD.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIFTransD.Size = New System.Drawing.Size(984, 156)
        Me.dgvIFTransD.TabIndex = 84
        '
        'lbItems
        '
        Me.lbItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbItems.BackColor = System.Drawing.Color.Transparent
        Me.lbItems.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbItems.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbItems.ForeColor = System.Drawing.Color.Black
        Me.lbItems.Location = New System.Drawing.Point(12, 256)
        Me.lbItems.Name = "lbItems"
        Me.lbItems.Size = New System.Drawing.Size(69, 15)
        Me.lbItems.TabIndex = 103
        Me.lbItems.Text = "Dettaglio"
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.BackColor = System.Drawing.Color.Transparent
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(798, 439)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(69, 15)
        Me.LabelX2.TabIndex = 104
        Me.LabelX2.Text = "Totale:"
        '
        'lbMonto
        '
        Me.lbMonto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbMonto.BackColor = System.Drawing.Color.Transparent
        Me.lbMonto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMonto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMonto.ForeColor = System.Drawing.Color.Black
        Me.lbMonto.Location = New System.Drawing.Point(894, 439)
        Me.lbMonto.Name = "lbMonto"
        Me.lbMonto.Size = New System.Drawing.Size(98, 15)
        Me.lbMonto.TabIndex = 105
        Me.lbMonto.Text = "######.##"
        Me.lbMonto.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbDescuento
        '
        Me.lbDescuento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescuento.BackColor = System.Drawing.Color.Transparent
        Me.lbDescuento.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDescuento.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescuento.ForeColor = System.Drawing.Color.Black
        Me.lbDescuento.Location = New System.Drawing.Point(894, 460)
        Me.lbDescuento.Name = "lbDescuento"
        Me.lbDescuento.Size = New System.Drawing.Size(98, 15)
        Me.lbDescuento.TabIndex = 107
        Me.lbDescuento.Text = "######.##"
        Me.lbDescuento.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.BackColor = System.Drawing.Color.Transparent
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(798, 460)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(69, 15)
        Me.LabelX5.TabIndex = 106
        Me.LabelX5.Text = "Descuento:"
        '
        'lbExento
        '
        Me.lbExento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbExento.BackColor = System.Drawing.Color.Transparent
        Me.lbExento.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbExento.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbExento.ForeColor = System.Drawing.Color.Black
        Me.lbExento.Location = New System.Drawing.Point(894, 481)
        Me.lbExento.Name = "lbExento"
        Me.lbExento.Size = New System.Drawing.Size(98, 15)
        Me.lbExento.TabIndex = 109
        Me.lbExento.Text = "######.##"
        Me.lbExento.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.BackColor = System.Drawing.Color.Transparent
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(798, 481)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(69, 15)
        Me.LabelX7.TabIndex = 108
        Me.LabelX7.Text = "Exento:"
        '
        'lbBaseImpo
        '
        Me.lbBaseImpo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbBaseImpo.BackColor = System.Drawing.Color.Transparent
        Me.lbBaseImpo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbBaseImpo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBaseImpo.ForeColor = System.Drawing.Color.Black
        Me.lbBaseImpo.Location = New System.Drawing.Point(894, 502)
        Me.lbBaseImpo.Name = "lbBaseImpo"
        Me.lbBaseImpo.Size = New System.Drawing.Size(98, 15)
        Me.lbBaseImpo.TabIndex = 111
        Me.lbBaseImpo.Text = "######.##"
        Me.lbBaseImpo.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.BackColor = System.Drawing.Color.Transparent
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(798, 502)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(110, 15)
        Me.LabelX9.TabIndex = 110
        Me.LabelX9.Text = "Base Imponible:"
        '
        'lbImpuesto
        '
        Me.lbImpuesto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbImpuesto.BackColor = System.Drawing.Color.Transparent
        Me.lbImpuesto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImpuesto.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto.Location = New System.Drawing.Point(894, 523)
        Me.lbImpuesto.Name = "lbImpuesto"
        Me.lbImpuesto.Size = New System.Drawing.Size(98, 15)
        Me.lbImpuesto.TabIndex = 113
        Me.lbImpuesto.Text = "######.##"
        Me.lbImpuesto.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX11
        '
        Me.LabelX11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX11.BackColor = System.Drawing.Color.Transparent
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX11.ForeColor = System.Drawing.Color.Black
        Me.LabelX11.Location = New System.Drawing.Point(798, 523)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(69, 15)
        Me.LabelX11.TabIndex = 112
        Me.LabelX11.Text = "Impuesto:"
        '
        'lbTotal
        '
        Me.lbTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.ForeColor = System.Drawing.Color.Black
        Me.lbTotal.Location = New System.Drawing.Point(894, 544)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(98, 15)
        Me.lbTotal.TabIndex = 115
        Me.lbTotal.Text = "######.##"
        Me.lbTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX13
        '
        Me.LabelX13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX13.BackColor = System.Drawing.Color.Transparent
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX13.ForeColor = System.Drawing.Color.Black
        Me.LabelX13.Location = New System.Drawing.Point(798, 544)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(69, 15)
        Me.LabelX13.TabIndex = 114
        Me.LabelX13.Text = "Total:"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.BackColor = System.Drawing.Color.Transparent
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(19, 502)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(110, 15)
        Me.LabelX3.TabIndex = 119
        Me.LabelX3.Text = "Numero Z:"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.BackColor = System.Drawing.Color.Transparent
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(19, 481)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(110, 15)
        Me.LabelX4.TabIndex = 118
        Me.LabelX4.Text = "hacienda Fecha:"
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.BackColor = System.Drawing.Color.Transparent
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(19, 460)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(69, 15)
        Me.LabelX6.TabIndex = 117
        Me.LabelX6.Text = "Numero:"
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.BackColor = System.Drawing.Color.Transparent
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(19, 439)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(91, 15)
        Me.LabelX8.TabIndex = 116
        Me.LabelX8.Text = "Haciendo Num:"
        '
        'lbNumero
        '
        Me.lbNumero.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumero.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumero.ForeColor = System.Drawing.Color.Black
        Me.lbNumero.Location = New System.Drawing.Point(135, 439)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(91, 15)
        Me.lbNumero.TabIndex = 120
        Me.lbNumero.Text = "15"
        '
        'lbNumeroZ
        '
        Me.lbNumeroZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNumeroZ.BackColor = System.Drawing.Color.Transparent
        Me.lbNumeroZ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNumeroZ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroZ.ForeColor = System.Drawing.Color.Black
        Me.lbNumeroZ.Location = New System.Drawing.Point(135, 460)
        Me.lbNumeroZ.Name = "lbNumeroZ"
        Me.lbNumeroZ.Size = New System.Drawing.Size(91, 15)
        Me.lbNumeroZ.TabIndex = 120
        Me.lbNumeroZ.Text = "15"
        '
        'lbHaciendaFecha
        '
        Me.lbHaciendaFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbHaciendaFecha.BackColor = System.Drawing.Color.Transparent
        Me.lbHaciendaFecha.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbHaciendaFecha.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHaciendaFecha.ForeColor = System.Drawing.Color.Black
        Me.lbHaciendaFecha.Location = New System.Drawing.Point(135, 481)
        Me.lbHaciendaFecha.Name = "lbHaciendaFecha"
        Me.lbHaciendaFecha.Size = New System.Drawing.Size(155, 15)
        Me.lbHaciendaFecha.TabIndex = 120
        Me.lbHaciendaFecha.Text = "15"
        '
        'lbHaciendaRespuesta
        '
        Me.lbHaciendaRespuesta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbHaciendaRespuesta.BackColor = System.Drawing.Color.Transparent
        Me.lbHaciendaRespuesta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbHaciendaRespuesta.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHaciendaRespuesta.ForeColor = System.Drawing.Color.Black
        Me.lbHaciendaRespuesta.Location = New System.Drawing.Point(135, 502)
        Me.lbHaciendaRespuesta.Name = "lbHaciendaRespuesta"
        Me.lbHaciendaRespuesta.Size = New System.Drawing.Size(549, 15)
        Me.lbHaciendaRespuesta.TabIndex = 120
        Me.lbHaciendaRespuesta.Text = "15"
        '
        'lb011214
        '
        Me.lb011214.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb011214.BackColor = System.Drawing.Color.Transparent
        Me.lb011214.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lb011214.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb011214.ForeColor = System.Drawing.Color.Black
        Me.lb011214.Location = New System.Drawing.Point(19, 523)
        Me.lb011214.Name = "lb011214"
        Me.lb011214.Size = New System.Drawing.Size(110, 15)
        Me.lb011214.TabIndex = 121
        Me.lb011214.Text = "1.1.2.1.4:"
        '
        'lbWSRespuesta
        '
        Me.lbWSRespuesta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbWSRespuesta.BackColor = System.Drawing.Color.Transparent
        Me.lbWSRespuesta.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbWSRespuesta.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWSRespuesta.ForeColor = System.Drawing.Color.Black
        Me.lbWSRespuesta.Location = New System.Drawing.Point(135, 523)
        Me.lbWSRespuesta.Name = "lbWSRespuesta"
        Me.lbWSRespuesta.Size = New System.Drawing.Size(643, 75)
        Me.lbWSRespuesta.TabIndex = 122
        Me.lbWSRespuesta.Text = "15"
        Me.lbWSRespuesta.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbWSRespuesta.WordWrap = True
        '
        'btOpenAuditoria
        '
        Me.btOpenAuditoria.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btOpenAuditoria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btOpenAuditoria.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btOpenAuditoria.Location = New System.Drawing.Point(891, 565)
        Me.btOpenAuditoria.Name = "btOpenAuditoria"
        Me.btOpenAuditoria.Size = New System.Drawing.Size(101, 33)
        Me.btOpenAuditoria.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btOpenAuditoria.TabIndex = 10028
        Me.btOpenAuditoria.Text = "Auditorias"
        '
        'btGetAuditoria
        '
        Me.btGetAuditoria.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btGetAuditoria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btGetAuditoria.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btGetAuditoria.Location = New System.Drawing.Point(784, 565)
        Me.btGetAuditoria.Name = "btGetAuditoria"
        Me.btGetAuditoria.Size = New System.Drawing.Size(101, 33)
        Me.btGetAuditoria.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btGetAuditoria.TabIndex = 10029
        Me.btGetAuditoria.Text = "Get Auditoria"
        '
        'FrmIFTrans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 610)
        Me.Controls.Add(Me.btGetAuditoria)
        Me.Controls.Add(Me.btOpenAuditoria)
        Me.Controls.Add(Me.lbWSRespuesta)
        Me.Controls.Add(Me.lb011214)
        Me.Controls.Add(Me.lbHaciendaRespuesta)
        Me.Controls.Add(Me.lbHaciendaFecha)
        Me.Controls.Add(Me.lbNumeroZ)
        Me.Controls.Add(Me.lbNumero)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.lbTotal)
        Me.Controls.Add(Me.LabelX13)
        Me.Controls.Add(Me.lbImpuesto)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.lbBaseImpo)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.lbExento)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.lbDescuento)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.lbMonto)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.lbItems)
        Me.Controls.Add(Me.dgvIFTransD)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.dtDesde)
        Me.Controls.Add(Me.dtHasta)
        Me.Controls.Add(Me.btVer)
        Me.Controls.Add(Me.dgvIFTransH)
        Me.Controls.Add(Me.label)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmIFTrans"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IF Transazione"
        CType(Me.dgvIFTransH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvIFTransD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btVer As DevComponents.DotNetBar.ButtonX
    Friend WithEvents dgvIFTransH As DataGridView
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents dtDesde As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents dtHasta As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dgvIFTransD As DataGridView
    Friend WithEvents lbItems As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbMonto As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbDescuento As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbExento As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbBaseImpo As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNumero As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNumeroZ As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbHaciendaFecha As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbHaciendaRespuesta As DevComponents.DotNetBar.LabelX
    Friend WithEvents lb011214 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbWSRespuesta As DevComponents.DotNetBar.LabelX
    Friend WithEvents btOpenAuditoria As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btGetAuditoria As DevComponents.DotNetBar.ButtonX
End Class
