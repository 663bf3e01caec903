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
        Me.btEjecutar = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.lbDirectorio = New DevComponents.DotNetBar.LabelX()
        Me.ckInterfazFiscalDesk = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckInterfazFiscalIni = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ckVentasFiscalesDesk = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ckDespachoVirtualDesk = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.btAbrirUDL = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.txStartupNombre = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.lbStartupDirectorio = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.btActualizar = New DevComponents.DotNetBar.ButtonX()
        Me.lbNuevaVersion = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.lbNetFramework = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btEjecutar
        '
        Me.btEjecutar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btEjecutar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btEjecutar.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btEjecutar.Location = New System.Drawing.Point(420, 491)
        Me.btEjecutar.Name = "btEjecutar"
        Me.btEjecutar.Size = New System.Drawing.Size(109, 44)
        Me.btEjecutar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btEjecutar.TabIndex = 3
        Me.btEjecutar.Text = "Ejecutar"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.BackColor = System.Drawing.Color.White
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(12, 233)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(199, 23)
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX4.TabIndex = 50
        Me.LabelX4.Text = "Ventas Fiscales"
        '
        'lbDirectorio
        '
        Me.lbDirectorio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbDirectorio.BackColor = System.Drawing.Color.White
        Me.lbDirectorio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbDirectorio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbDirectorio.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDirectorio.ForeColor = System.Drawing.Color.Black
        Me.lbDirectorio.Location = New System.Drawing.Point(79, 20)
        Me.lbDirectorio.Name = "lbDirectorio"
        Me.lbDirectorio.Size = New System.Drawing.Size(450, 20)
        Me.lbDirectorio.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbDirectorio.TabIndex = 112
        Me.lbDirectorio.Text = ""
        Me.lbDirectorio.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbDirectorio.WordWrap = True
        '
        'ckInterfazFiscalDesk
        '
        Me.ckInterfazFiscalDesk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckInterfazFiscalDesk.BackColor = System.Drawing.Color.White
        Me.ckInterfazFiscalDesk.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckInterfazFiscalDesk.Checked = True
        Me.ckInterfazFiscalDesk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckInterfazFiscalDesk.CheckValue = "Y"
        Me.ckInterfazFiscalDesk.ForeColor = System.Drawing.Color.Black
        Me.ckInterfazFiscalDesk.Location = New System.Drawing.Point(45, 262)
        Me.ckInterfazFiscalDesk.Name = "ckInterfazFiscalDesk"
        Me.ckInterfazFiscalDesk.Size = New System.Drawing.Size(166, 23)
        Me.ckInterfazFiscalDesk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckInterfazFiscalDesk.TabIndex = 1
        Me.ckInterfazFiscalDesk.Text = "Icono escritorio"
        '
        'ckInterfazFiscalIni
        '
        Me.ckInterfazFiscalIni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckInterfazFiscalIni.BackColor = System.Drawing.Color.White
        Me.ckInterfazFiscalIni.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckInterfazFiscalIni.Checked = True
        Me.ckInterfazFiscalIni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckInterfazFiscalIni.CheckValue = "Y"
        Me.ckInterfazFiscalIni.ForeColor = System.Drawing.Color.Black
        Me.ckInterfazFiscalIni.Location = New System.Drawing.Point(45, 291)
        Me.ckInterfazFiscalIni.Name = "ckInterfazFiscalIni"
        Me.ckInterfazFiscalIni.Size = New System.Drawing.Size(166, 23)
        Me.ckInterfazFiscalIni.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckInterfazFiscalIni.TabIndex = 2
        Me.ckInterfazFiscalIni.Text = "Icono inicio de windows"
        '
        'ckVentasFiscalesDesk
        '
        Me.ckVentasFiscalesDesk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckVentasFiscalesDesk.BackColor = System.Drawing.Color.White
        Me.ckVentasFiscalesDesk.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckVentasFiscalesDesk.ForeColor = System.Drawing.Color.Black
        Me.ckVentasFiscalesDesk.Location = New System.Drawing.Point(45, 391)
        Me.ckVentasFiscalesDesk.Name = "ckVentasFiscalesDesk"
        Me.ckVentasFiscalesDesk.Size = New System.Drawing.Size(166, 23)
        Me.ckVentasFiscalesDesk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckVentasFiscalesDesk.TabIndex = 3
        Me.ckVentasFiscalesDesk.Text = "Icono escritorio"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 362)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(199, 23)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX1.TabIndex = 114
        Me.LabelX1.Text = "Despacho Virtual"
        '
        'ckDespachoVirtualDesk
        '
        Me.ckDespachoVirtualDesk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckDespachoVirtualDesk.BackColor = System.Drawing.Color.White
        Me.ckDespachoVirtualDesk.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckDespachoVirtualDesk.ForeColor = System.Drawing.Color.Black
        Me.ckDespachoVirtualDesk.Location = New System.Drawing.Point(45, 467)
        Me.ckDespachoVirtualDesk.Name = "ckDespachoVirtualDesk"
        Me.ckDespachoVirtualDesk.Size = New System.Drawing.Size(166, 23)
        Me.ckDespachoVirtualDesk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ckDespachoVirtualDesk.TabIndex = 4
        Me.ckDespachoVirtualDesk.Text = "Icono escritorio"
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.BackColor = System.Drawing.Color.White
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 429)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(199, 32)
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX2.TabIndex = 116
        Me.LabelX2.Text = "Interfaz Fiscal"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.BackColor = System.Drawing.Color.White
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(12, 153)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(199, 32)
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX3.TabIndex = 118
        Me.LabelX3.Text = "UDLConexion"
        '
        'btAbrirUDL
        '
        Me.btAbrirUDL.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btAbrirUDL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btAbrirUDL.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btAbrirUDL.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAbrirUDL.Location = New System.Drawing.Point(313, 191)
        Me.btAbrirUDL.Name = "btAbrirUDL"
        Me.btAbrirUDL.Size = New System.Drawing.Size(144, 36)
        Me.btAbrirUDL.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btAbrirUDL.TabIndex = 0
        Me.btAbrirUDL.Text = "Abrir UDL"
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.BackColor = System.Drawing.Color.White
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 505)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(402, 30)
        Me.LabelX5.TabIndex = 119
        Me.LabelX5.Text = "Modifica el campo directorio si quieres que se instale en un lugar diferente a la" & _
    " ubicación por defecto."
        Me.LabelX5.WordWrap = True
        '
        'txStartupNombre
        '
        Me.txStartupNombre.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txStartupNombre.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txStartupNombre.Border.Class = "TextBoxBorder"
        Me.txStartupNombre.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txStartupNombre.DisabledBackColor = System.Drawing.Color.White
        Me.txStartupNombre.ForeColor = System.Drawing.Color.Black
        Me.txStartupNombre.Location = New System.Drawing.Point(195, 320)
        Me.txStartupNombre.MaxLength = 20
        Me.txStartupNombre.Name = "txStartupNombre"
        Me.txStartupNombre.Size = New System.Drawing.Size(262, 22)
        Me.txStartupNombre.TabIndex = 120
        Me.txStartupNombre.Text = "Ventas Fiscales"
        Me.txStartupNombre.WatermarkText = "Directorio"
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.BackColor = System.Drawing.Color.White
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelX6.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(45, 321)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(144, 20)
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX6.TabIndex = 121
        Me.LabelX6.Text = "Directorio"
        Me.LabelX6.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX6.WordWrap = True
        '
        'lbStartupDirectorio
        '
        Me.lbStartupDirectorio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbStartupDirectorio.BackColor = System.Drawing.Color.White
        Me.lbStartupDirectorio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbStartupDirectorio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbStartupDirectorio.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStartupDirectorio.ForeColor = System.Drawing.Color.Black
        Me.lbStartupDirectorio.Location = New System.Drawing.Point(79, 45)
        Me.lbStartupDirectorio.Name = "lbStartupDirectorio"
        Me.lbStartupDirectorio.Size = New System.Drawing.Size(450, 20)
        Me.lbStartupDirectorio.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbStartupDirectorio.TabIndex = 122
        Me.lbStartupDirectorio.Text = ""
        Me.lbStartupDirectorio.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbStartupDirectorio.WordWrap = True
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.BackColor = System.Drawing.Color.White
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelX7.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX7.FontBold = True
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(12, 20)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(61, 20)
        Me.LabelX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX7.TabIndex = 123
        Me.LabelX7.Text = "Directorio"
        Me.LabelX7.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX7.WordWrap = True
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.BackColor = System.Drawing.Color.White
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelX8.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX8.FontBold = True
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(12, 45)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(61, 20)
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX8.TabIndex = 124
        Me.LabelX8.Text = "Inicio"
        Me.LabelX8.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX8.WordWrap = True
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.BackColor = System.Drawing.Color.White
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(12, 71)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(199, 32)
        Me.LabelX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX9.TabIndex = 125
        Me.LabelX9.Text = "Versión"
        '
        'btActualizar
        '
        Me.btActualizar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btActualizar.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btActualizar.Location = New System.Drawing.Point(313, 109)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.Size = New System.Drawing.Size(144, 36)
        Me.btActualizar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btActualizar.TabIndex = 126
        Me.btActualizar.Text = "Actualizar"
        '
        'lbNuevaVersion
        '
        Me.lbNuevaVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbNuevaVersion.BackColor = System.Drawing.Color.White
        Me.lbNuevaVersion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNuevaVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbNuevaVersion.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNuevaVersion.FontBold = True
        Me.lbNuevaVersion.ForeColor = System.Drawing.Color.Black
        Me.lbNuevaVersion.Location = New System.Drawing.Point(12, 109)
        Me.lbNuevaVersion.Name = "lbNuevaVersion"
        Me.lbNuevaVersion.Size = New System.Drawing.Size(295, 38)
        Me.lbNuevaVersion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbNuevaVersion.TabIndex = 127
        Me.lbNuevaVersion.Text = ""
        Me.lbNuevaVersion.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbNuevaVersion.WordWrap = True
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX10.BackColor = System.Drawing.Color.White
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelX10.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX10.FontBold = True
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(12, -1)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(61, 20)
        Me.LabelX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX10.TabIndex = 128
        Me.LabelX10.Text = ".Net"
        Me.LabelX10.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX10.WordWrap = True
        '
        'lbNetFramework
        '
        Me.lbNetFramework.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbNetFramework.BackColor = System.Drawing.Color.White
        Me.lbNetFramework.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNetFramework.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbNetFramework.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNetFramework.ForeColor = System.Drawing.Color.Black
        Me.lbNetFramework.Location = New System.Drawing.Point(79, -1)
        Me.lbNetFramework.Name = "lbNetFramework"
        Me.lbNetFramework.Size = New System.Drawing.Size(450, 20)
        Me.lbNetFramework.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbNetFramework.TabIndex = 129
        Me.lbNetFramework.Text = ""
        Me.lbNetFramework.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbNetFramework.WordWrap = True
        '
        'FrmPpal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 547)
        Me.Controls.Add(Me.lbNetFramework)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.lbNuevaVersion)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.lbStartupDirectorio)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.txStartupNombre)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.btAbrirUDL)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.ckDespachoVirtualDesk)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.ckVentasFiscalesDesk)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ckInterfazFiscalIni)
        Me.Controls.Add(Me.lbDirectorio)
        Me.Controls.Add(Me.ckInterfazFiscalDesk)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.btEjecutar)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPpal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Instalar iconos Evrara "
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btEjecutar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbDirectorio As DevComponents.DotNetBar.LabelX
    Friend WithEvents ckInterfazFiscalDesk As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ckInterfazFiscalIni As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ckDespachoVirtualDesk As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ckVentasFiscalesDesk As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Private WithEvents btAbrirUDL As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txStartupNombre As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbStartupDirectorio As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Private WithEvents btActualizar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbNuevaVersion As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNetFramework As DevComponents.DotNetBar.LabelX
End Class
