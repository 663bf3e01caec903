<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReporteX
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
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.lbExentoVentas = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.lbExentoNC = New DevComponents.DotNetBar.LabelX()
        Me.lbExentoTotal = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable1Total = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable1NC = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable1Ventas = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable2Total = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable2NC = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable2Ventas = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto1Total = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto1NC = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto1Ventas = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto3Total = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto3NC = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto3Ventas = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable3Total = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable3NC = New DevComponents.DotNetBar.LabelX()
        Me.lbGravable3Ventas = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto2Total = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto2NC = New DevComponents.DotNetBar.LabelX()
        Me.lbImpuesto2Ventas = New DevComponents.DotNetBar.LabelX()
        Me.lbTotalGeneral = New DevComponents.DotNetBar.LabelX()
        Me.lbTotalNC = New DevComponents.DotNetBar.LabelX()
        Me.lbTotalVentas = New DevComponents.DotNetBar.LabelX()
        Me.btImprimir = New DevComponents.DotNetBar.ButtonX()
        Me.lbMensaje = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbIGTFTotal = New DevComponents.DotNetBar.LabelX()
        Me.lbIGTFNC = New DevComponents.DotNetBar.LabelX()
        Me.lbIGTFVentas = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.FontBold = True
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 41)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(88, 23)
        Me.LabelX2.TabIndex = 100
        Me.LabelX2.Text = "Base Imp. Militar"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.FontBold = True
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(120, 12)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(88, 23)
        Me.LabelX1.TabIndex = 101
        Me.LabelX1.Text = "Ventas"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.FontBold = True
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(223, 12)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(88, 23)
        Me.LabelX3.TabIndex = 102
        Me.LabelX3.Text = "Notas Crédito"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.FontBold = True
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(347, 12)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(107, 23)
        Me.LabelX4.TabIndex = 103
        Me.LabelX4.Text = "Total VZLA"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbExentoVentas
        '
        Me.lbExentoVentas.BackColor = System.Drawing.Color.White
        Me.lbExentoVentas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbExentoVentas.ForeColor = System.Drawing.Color.Black
        Me.lbExentoVentas.Location = New System.Drawing.Point(111, 41)
        Me.lbExentoVentas.Name = "lbExentoVentas"
        Me.lbExentoVentas.Size = New System.Drawing.Size(97, 23)
        Me.lbExentoVentas.TabIndex = 104
        Me.lbExentoVentas.Text = "0.00"
        Me.lbExentoVentas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.FontBold = True
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(12, 69)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(88, 23)
        Me.LabelX6.TabIndex = 105
        Me.LabelX6.Text = "BI G1"
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.FontBold = True
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(12, 98)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(88, 23)
        Me.LabelX7.TabIndex = 106
        Me.LabelX7.Text = "Impuesto G1"
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.FontBold = True
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(12, 156)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(88, 23)
        Me.LabelX8.TabIndex = 108
        Me.LabelX8.Text = "Impuesto G2"
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.FontBold = True
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(12, 127)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(88, 23)
        Me.LabelX9.TabIndex = 107
        Me.LabelX9.Text = "BI G2"
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.White
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.FontBold = True
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(12, 214)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(88, 23)
        Me.LabelX10.TabIndex = 110
        Me.LabelX10.Text = "Impuesto G3"
        '
        'LabelX11
        '
        Me.LabelX11.BackColor = System.Drawing.Color.White
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.FontBold = True
        Me.LabelX11.ForeColor = System.Drawing.Color.Black
        Me.LabelX11.Location = New System.Drawing.Point(12, 185)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(88, 23)
        Me.LabelX11.TabIndex = 109
        Me.LabelX11.Text = "BI G3"
        '
        'LabelX12
        '
        Me.LabelX12.BackColor = System.Drawing.Color.White
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.FontBold = True
        Me.LabelX12.ForeColor = System.Drawing.Color.Black
        Me.LabelX12.Location = New System.Drawing.Point(12, 272)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(88, 23)
        Me.LabelX12.TabIndex = 111
        Me.LabelX12.Text = "Total VZLA"
        '
        'lbExentoNC
        '
        Me.lbExentoNC.BackColor = System.Drawing.Color.White
        Me.lbExentoNC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbExentoNC.ForeColor = System.Drawing.Color.Black
        Me.lbExentoNC.Location = New System.Drawing.Point(214, 41)
        Me.lbExentoNC.Name = "lbExentoNC"
        Me.lbExentoNC.Size = New System.Drawing.Size(97, 23)
        Me.lbExentoNC.TabIndex = 112
        Me.lbExentoNC.Text = "0.00"
        Me.lbExentoNC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbExentoTotal
        '
        Me.lbExentoTotal.BackColor = System.Drawing.Color.White
        Me.lbExentoTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbExentoTotal.ForeColor = System.Drawing.Color.Black
        Me.lbExentoTotal.Location = New System.Drawing.Point(338, 41)
        Me.lbExentoTotal.Name = "lbExentoTotal"
        Me.lbExentoTotal.Size = New System.Drawing.Size(116, 23)
        Me.lbExentoTotal.TabIndex = 113
        Me.lbExentoTotal.Text = "0.00"
        Me.lbExentoTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable1Total
        '
        Me.lbGravable1Total.BackColor = System.Drawing.Color.White
        Me.lbGravable1Total.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable1Total.ForeColor = System.Drawing.Color.Black
        Me.lbGravable1Total.Location = New System.Drawing.Point(338, 69)
        Me.lbGravable1Total.Name = "lbGravable1Total"
        Me.lbGravable1Total.Size = New System.Drawing.Size(116, 23)
        Me.lbGravable1Total.TabIndex = 116
        Me.lbGravable1Total.Text = "0.00"
        Me.lbGravable1Total.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable1NC
        '
        Me.lbGravable1NC.BackColor = System.Drawing.Color.White
        Me.lbGravable1NC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable1NC.ForeColor = System.Drawing.Color.Black
        Me.lbGravable1NC.Location = New System.Drawing.Point(214, 69)
        Me.lbGravable1NC.Name = "lbGravable1NC"
        Me.lbGravable1NC.Size = New System.Drawing.Size(97, 23)
        Me.lbGravable1NC.TabIndex = 115
        Me.lbGravable1NC.Text = "0.00"
        Me.lbGravable1NC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable1Ventas
        '
        Me.lbGravable1Ventas.BackColor = System.Drawing.Color.White
        Me.lbGravable1Ventas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable1Ventas.ForeColor = System.Drawing.Color.Black
        Me.lbGravable1Ventas.Location = New System.Drawing.Point(111, 69)
        Me.lbGravable1Ventas.Name = "lbGravable1Ventas"
        Me.lbGravable1Ventas.Size = New System.Drawing.Size(97, 23)
        Me.lbGravable1Ventas.TabIndex = 114
        Me.lbGravable1Ventas.Text = "0.00"
        Me.lbGravable1Ventas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable2Total
        '
        Me.lbGravable2Total.BackColor = System.Drawing.Color.White
        Me.lbGravable2Total.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable2Total.ForeColor = System.Drawing.Color.Black
        Me.lbGravable2Total.Location = New System.Drawing.Point(338, 127)
        Me.lbGravable2Total.Name = "lbGravable2Total"
        Me.lbGravable2Total.Size = New System.Drawing.Size(116, 23)
        Me.lbGravable2Total.TabIndex = 122
        Me.lbGravable2Total.Text = "0.00"
        Me.lbGravable2Total.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable2NC
        '
        Me.lbGravable2NC.BackColor = System.Drawing.Color.White
        Me.lbGravable2NC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable2NC.ForeColor = System.Drawing.Color.Black
        Me.lbGravable2NC.Location = New System.Drawing.Point(214, 127)
        Me.lbGravable2NC.Name = "lbGravable2NC"
        Me.lbGravable2NC.Size = New System.Drawing.Size(97, 23)
        Me.lbGravable2NC.TabIndex = 121
        Me.lbGravable2NC.Text = "0.00"
        Me.lbGravable2NC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable2Ventas
        '
        Me.lbGravable2Ventas.BackColor = System.Drawing.Color.White
        Me.lbGravable2Ventas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable2Ventas.ForeColor = System.Drawing.Color.Black
        Me.lbGravable2Ventas.Location = New System.Drawing.Point(111, 127)
        Me.lbGravable2Ventas.Name = "lbGravable2Ventas"
        Me.lbGravable2Ventas.Size = New System.Drawing.Size(97, 23)
        Me.lbGravable2Ventas.TabIndex = 120
        Me.lbGravable2Ventas.Text = "0.00"
        Me.lbGravable2Ventas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto1Total
        '
        Me.lbImpuesto1Total.BackColor = System.Drawing.Color.White
        Me.lbImpuesto1Total.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto1Total.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto1Total.Location = New System.Drawing.Point(338, 98)
        Me.lbImpuesto1Total.Name = "lbImpuesto1Total"
        Me.lbImpuesto1Total.Size = New System.Drawing.Size(116, 23)
        Me.lbImpuesto1Total.TabIndex = 119
        Me.lbImpuesto1Total.Text = "0.00"
        Me.lbImpuesto1Total.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto1NC
        '
        Me.lbImpuesto1NC.BackColor = System.Drawing.Color.White
        Me.lbImpuesto1NC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto1NC.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto1NC.Location = New System.Drawing.Point(214, 98)
        Me.lbImpuesto1NC.Name = "lbImpuesto1NC"
        Me.lbImpuesto1NC.Size = New System.Drawing.Size(97, 23)
        Me.lbImpuesto1NC.TabIndex = 118
        Me.lbImpuesto1NC.Text = "0.00"
        Me.lbImpuesto1NC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto1Ventas
        '
        Me.lbImpuesto1Ventas.BackColor = System.Drawing.Color.White
        Me.lbImpuesto1Ventas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto1Ventas.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto1Ventas.Location = New System.Drawing.Point(111, 98)
        Me.lbImpuesto1Ventas.Name = "lbImpuesto1Ventas"
        Me.lbImpuesto1Ventas.Size = New System.Drawing.Size(97, 23)
        Me.lbImpuesto1Ventas.TabIndex = 117
        Me.lbImpuesto1Ventas.Text = "0.00"
        Me.lbImpuesto1Ventas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto3Total
        '
        Me.lbImpuesto3Total.BackColor = System.Drawing.Color.White
        Me.lbImpuesto3Total.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto3Total.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto3Total.Location = New System.Drawing.Point(338, 214)
        Me.lbImpuesto3Total.Name = "lbImpuesto3Total"
        Me.lbImpuesto3Total.Size = New System.Drawing.Size(116, 23)
        Me.lbImpuesto3Total.TabIndex = 131
        Me.lbImpuesto3Total.Text = "0.00"
        Me.lbImpuesto3Total.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto3NC
        '
        Me.lbImpuesto3NC.BackColor = System.Drawing.Color.White
        Me.lbImpuesto3NC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto3NC.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto3NC.Location = New System.Drawing.Point(214, 214)
        Me.lbImpuesto3NC.Name = "lbImpuesto3NC"
        Me.lbImpuesto3NC.Size = New System.Drawing.Size(97, 23)
        Me.lbImpuesto3NC.TabIndex = 130
        Me.lbImpuesto3NC.Text = "0.00"
        Me.lbImpuesto3NC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto3Ventas
        '
        Me.lbImpuesto3Ventas.BackColor = System.Drawing.Color.White
        Me.lbImpuesto3Ventas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto3Ventas.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto3Ventas.Location = New System.Drawing.Point(111, 214)
        Me.lbImpuesto3Ventas.Name = "lbImpuesto3Ventas"
        Me.lbImpuesto3Ventas.Size = New System.Drawing.Size(97, 23)
        Me.lbImpuesto3Ventas.TabIndex = 129
        Me.lbImpuesto3Ventas.Text = "0.00"
        Me.lbImpuesto3Ventas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable3Total
        '
        Me.lbGravable3Total.BackColor = System.Drawing.Color.White
        Me.lbGravable3Total.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable3Total.ForeColor = System.Drawing.Color.Black
        Me.lbGravable3Total.Location = New System.Drawing.Point(338, 185)
        Me.lbGravable3Total.Name = "lbGravable3Total"
        Me.lbGravable3Total.Size = New System.Drawing.Size(116, 23)
        Me.lbGravable3Total.TabIndex = 128
        Me.lbGravable3Total.Text = "0.00"
        Me.lbGravable3Total.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable3NC
        '
        Me.lbGravable3NC.BackColor = System.Drawing.Color.White
        Me.lbGravable3NC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable3NC.ForeColor = System.Drawing.Color.Black
        Me.lbGravable3NC.Location = New System.Drawing.Point(214, 185)
        Me.lbGravable3NC.Name = "lbGravable3NC"
        Me.lbGravable3NC.Size = New System.Drawing.Size(97, 23)
        Me.lbGravable3NC.TabIndex = 127
        Me.lbGravable3NC.Text = "0.00"
        Me.lbGravable3NC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbGravable3Ventas
        '
        Me.lbGravable3Ventas.BackColor = System.Drawing.Color.White
        Me.lbGravable3Ventas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbGravable3Ventas.ForeColor = System.Drawing.Color.Black
        Me.lbGravable3Ventas.Location = New System.Drawing.Point(111, 185)
        Me.lbGravable3Ventas.Name = "lbGravable3Ventas"
        Me.lbGravable3Ventas.Size = New System.Drawing.Size(97, 23)
        Me.lbGravable3Ventas.TabIndex = 126
        Me.lbGravable3Ventas.Text = "0.00"
        Me.lbGravable3Ventas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto2Total
        '
        Me.lbImpuesto2Total.BackColor = System.Drawing.Color.White
        Me.lbImpuesto2Total.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto2Total.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto2Total.Location = New System.Drawing.Point(338, 156)
        Me.lbImpuesto2Total.Name = "lbImpuesto2Total"
        Me.lbImpuesto2Total.Size = New System.Drawing.Size(116, 23)
        Me.lbImpuesto2Total.TabIndex = 125
        Me.lbImpuesto2Total.Text = "0.00"
        Me.lbImpuesto2Total.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto2NC
        '
        Me.lbImpuesto2NC.BackColor = System.Drawing.Color.White
        Me.lbImpuesto2NC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto2NC.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto2NC.Location = New System.Drawing.Point(214, 156)
        Me.lbImpuesto2NC.Name = "lbImpuesto2NC"
        Me.lbImpuesto2NC.Size = New System.Drawing.Size(97, 23)
        Me.lbImpuesto2NC.TabIndex = 124
        Me.lbImpuesto2NC.Text = "0.00"
        Me.lbImpuesto2NC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbImpuesto2Ventas
        '
        Me.lbImpuesto2Ventas.BackColor = System.Drawing.Color.White
        Me.lbImpuesto2Ventas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbImpuesto2Ventas.ForeColor = System.Drawing.Color.Black
        Me.lbImpuesto2Ventas.Location = New System.Drawing.Point(111, 156)
        Me.lbImpuesto2Ventas.Name = "lbImpuesto2Ventas"
        Me.lbImpuesto2Ventas.Size = New System.Drawing.Size(97, 23)
        Me.lbImpuesto2Ventas.TabIndex = 123
        Me.lbImpuesto2Ventas.Text = "0.00"
        Me.lbImpuesto2Ventas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbTotalGeneral
        '
        Me.lbTotalGeneral.BackColor = System.Drawing.Color.White
        Me.lbTotalGeneral.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotalGeneral.FontBold = True
        Me.lbTotalGeneral.ForeColor = System.Drawing.Color.Black
        Me.lbTotalGeneral.Location = New System.Drawing.Point(338, 272)
        Me.lbTotalGeneral.Name = "lbTotalGeneral"
        Me.lbTotalGeneral.Size = New System.Drawing.Size(116, 23)
        Me.lbTotalGeneral.TabIndex = 134
        Me.lbTotalGeneral.Text = "0.00"
        Me.lbTotalGeneral.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbTotalNC
        '
        Me.lbTotalNC.BackColor = System.Drawing.Color.White
        Me.lbTotalNC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotalNC.FontBold = True
        Me.lbTotalNC.ForeColor = System.Drawing.Color.Black
        Me.lbTotalNC.Location = New System.Drawing.Point(214, 272)
        Me.lbTotalNC.Name = "lbTotalNC"
        Me.lbTotalNC.Size = New System.Drawing.Size(97, 23)
        Me.lbTotalNC.TabIndex = 133
        Me.lbTotalNC.Text = "0.00"
        Me.lbTotalNC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbTotalVentas
        '
        Me.lbTotalVentas.BackColor = System.Drawing.Color.White
        Me.lbTotalVentas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbTotalVentas.FontBold = True
        Me.lbTotalVentas.ForeColor = System.Drawing.Color.Black
        Me.lbTotalVentas.Location = New System.Drawing.Point(111, 272)
        Me.lbTotalVentas.Name = "lbTotalVentas"
        Me.lbTotalVentas.Size = New System.Drawing.Size(97, 23)
        Me.lbTotalVentas.TabIndex = 132
        Me.lbTotalVentas.Text = "0.00"
        Me.lbTotalVentas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'btImprimir
        '
        Me.btImprimir.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImprimir.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btImprimir.Location = New System.Drawing.Point(379, 315)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(75, 23)
        Me.btImprimir.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btImprimir.TabIndex = 135
        Me.btImprimir.Text = "Imprimir"
        '
        'lbMensaje
        '
        Me.lbMensaje.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbMensaje.BackColor = System.Drawing.Color.White
        Me.lbMensaje.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbMensaje.FontBold = True
        Me.lbMensaje.ForeColor = System.Drawing.Color.Black
        Me.lbMensaje.Location = New System.Drawing.Point(12, 315)
        Me.lbMensaje.Name = "lbMensaje"
        Me.lbMensaje.Size = New System.Drawing.Size(282, 23)
        Me.lbMensaje.TabIndex = 136
        Me.lbMensaje.Text = "CERRANDO JORNADA FISCAL."
        Me.lbMensaje.Visible = False
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.FontBold = True
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 243)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(88, 23)
        Me.LabelX5.TabIndex = 137
        Me.LabelX5.Text = "BI IGTF"
        '
        'lbIGTFTotal
        '
        Me.lbIGTFTotal.BackColor = System.Drawing.Color.White
        Me.lbIGTFTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbIGTFTotal.ForeColor = System.Drawing.Color.Black
        Me.lbIGTFTotal.Location = New System.Drawing.Point(338, 243)
        Me.lbIGTFTotal.Name = "lbIGTFTotal"
        Me.lbIGTFTotal.Size = New System.Drawing.Size(116, 23)
        Me.lbIGTFTotal.TabIndex = 140
        Me.lbIGTFTotal.Text = "0.00"
        Me.lbIGTFTotal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbIGTFNC
        '
        Me.lbIGTFNC.BackColor = System.Drawing.Color.White
        Me.lbIGTFNC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbIGTFNC.ForeColor = System.Drawing.Color.Black
        Me.lbIGTFNC.Location = New System.Drawing.Point(214, 243)
        Me.lbIGTFNC.Name = "lbIGTFNC"
        Me.lbIGTFNC.Size = New System.Drawing.Size(97, 23)
        Me.lbIGTFNC.TabIndex = 139
        Me.lbIGTFNC.Text = "0.00"
        Me.lbIGTFNC.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lbIGTFVentas
        '
        Me.lbIGTFVentas.BackColor = System.Drawing.Color.White
        Me.lbIGTFVentas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbIGTFVentas.ForeColor = System.Drawing.Color.Black
        Me.lbIGTFVentas.Location = New System.Drawing.Point(111, 243)
        Me.lbIGTFVentas.Name = "lbIGTFVentas"
        Me.lbIGTFVentas.Size = New System.Drawing.Size(97, 23)
        Me.lbIGTFVentas.TabIndex = 138
        Me.lbIGTFVentas.Text = "0.00"
        Me.lbIGTFVentas.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FrmReporteX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 350)
        Me.Controls.Add(Me.lbIGTFTotal)
        Me.Controls.Add(Me.lbIGTFNC)
        Me.Controls.Add(Me.lbIGTFVentas)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.lbMensaje)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.lbTotalGeneral)
        Me.Controls.Add(Me.lbTotalNC)
        Me.Controls.Add(Me.lbTotalVentas)
        Me.Controls.Add(Me.lbImpuesto3Total)
        Me.Controls.Add(Me.lbImpuesto3NC)
        Me.Controls.Add(Me.lbImpuesto3Ventas)
        Me.Controls.Add(Me.lbGravable3Total)
        Me.Controls.Add(Me.lbGravable3NC)
        Me.Controls.Add(Me.lbGravable3Ventas)
        Me.Controls.Add(Me.lbImpuesto2Total)
        Me.Controls.Add(Me.lbImpuesto2NC)
        Me.Controls.Add(Me.lbImpuesto2Ventas)
        Me.Controls.Add(Me.lbGravable2Total)
        Me.Controls.Add(Me.lbGravable2NC)
        Me.Controls.Add(Me.lbGravable2Ventas)
        Me.Controls.Add(Me.lbImpuesto1Total)
        Me.Controls.Add(Me.lbImpuesto1NC)
        Me.Controls.Add(Me.lbImpuesto1Ventas)
        Me.Controls.Add(Me.lbGravable1Total)
        Me.Controls.Add(Me.lbGravable1NC)
        Me.Controls.Add(Me.lbGravable1Ventas)
        Me.Controls.Add(Me.lbExentoTotal)
        Me.Controls.Add(Me.lbExentoNC)
        Me.Controls.Add(Me.LabelX12)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.lbExentoVentas)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.LabelX2)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReporteX"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reporte X"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbExentoVentas As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable1Total As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbExentoNC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbExentoTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable1NC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable1Ventas As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable2Total As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable2NC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable2Ventas As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto1Total As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto1NC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto1Ventas As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto3Total As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto3NC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto3Ventas As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable3Total As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable3NC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbGravable3Ventas As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto2Total As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto2NC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbImpuesto2Ventas As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotalGeneral As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotalNC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTotalVentas As DevComponents.DotNetBar.LabelX
    Friend WithEvents btImprimir As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbMensaje As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbIGTFTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbIGTFNC As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbIGTFVentas As DevComponents.DotNetBar.LabelX
End Class
