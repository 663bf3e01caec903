<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPanelActualizacion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Descartar invalidaciones de formulario generado por el Diseñador de Windows Forms para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPanelActualizacion))
        Me.ckEstaSuper = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnPrintConf = New DevComponents.DotNetBar.ButtonX()
        Me.btVerProgramacion = New DevComponents.DotNetBar.ButtonItem()
        Me.btFlagPorDefecto = New DevComponents.DotNetBar.ButtonItem()
        Me.btnAnulPed = New DevComponents.DotNetBar.ButtonX()
        Me.btMigrarFE = New DevComponents.DotNetBar.ButtonX()
        Me.btBajarUpdate = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lbNuevaVersion = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.btActualizarQR = New DevComponents.DotNetBar.ButtonX()
        Me.lbActualizarQR = New DevComponents.DotNetBar.LabelX()
        Me.lbxFlag = New System.Windows.Forms.ListBox()
        Me.lbFlag = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.btReset = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.btLogs = New DevComponents.DotNetBar.ButtonX()
        Me.btTruncate = New DevComponents.DotNetBar.ButtonX()
        Me.btInsertTransDB = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.btPrnReports = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.btIFTrans = New DevComponents.DotNetBar.ButtonX()
        Me.picInfoPrnReports = New System.Windows.Forms.PictureBox()
        CType(Me.picInfoPrnReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ckEstaSuper
        '
        Me.ckEstaSuper.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ckEstaSuper.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ckEstaSuper.ForeColor = System.Drawing.Color.Black
        Me.ckEstaSuper.Location = New System.Drawing.Point(12, 10)
        Me.ckEstaSuper.Name = "ckEstaSuper"
        Me.ckEstaSuper.Size = New System.Drawing.Size(341, 23)
        Me.ckEstaSuper.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.ckEstaSuper.TabIndex = 18
        Me.ckEstaSuper.Text = "Es Estación de Servicio que Sirve de Super Nodo (SuperNode)"
        '
        'btnPrintConf
        '
        Me.btnPrintConf.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPrintConf.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnPrintConf.Location = New System.Drawing.Point(202, 298)
        Me.btnPrintConf.Name = "btnPrintConf"
        Me.btnPrintConf.Size = New System.Drawing.Size(75, 23)
        Me.btnPrintConf.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btnPrintConf.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btVerProgramacion, Me.btFlagPorDefecto})
        Me.btnPrintConf.TabIndex = 22
        Me.btnPrintConf.Text = "Print Conf"
        '
        'btVerProgramacion
        '
        Me.btVerProgramacion.GlobalItem = False
        Me.btVerProgramacion.Name = "btVerProgramacion"
        Me.btVerProgramacion.Text = "Verificar"
        '
        'btFlagPorDefecto
        '
        Me.btFlagPorDefecto.GlobalItem = False
        Me.btFlagPorDefecto.Name = "btFlagPorDefecto"
        Me.btFlagPorDefecto.Text = "Flag por Defecto"
        '
        'btnAnulPed
        '
        Me.btnAnulPed.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAnulPed.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnAnulPed.Location = New System.Drawing.Point(202, 182)
        Me.btnAnulPed.Name = "btnAnulPed"
        Me.btnAnulPed.Size = New System.Drawing.Size(75, 23)
        Me.btnAnulPed.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btnAnulPed.TabIndex = 21
        Me.btnAnulPed.Text = "Anular Ped."
        '
        'btMigrarFE
        '
        Me.btMigrarFE.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btMigrarFE.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btMigrarFE.Location = New System.Drawing.Point(202, 240)
        Me.btMigrarFE.Name = "btMigrarFE"
        Me.btMigrarFE.Size = New System.Drawing.Size(75, 23)
        Me.btMigrarFE.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btMigrarFE.TabIndex = 23
        Me.btMigrarFE.Text = "Migrar"
        '
        'btBajarUpdate
        '
        Me.btBajarUpdate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btBajarUpdate.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btBajarUpdate.Location = New System.Drawing.Point(202, 124)
        Me.btBajarUpdate.Name = "btBajarUpdate"
        Me.btBajarUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btBajarUpdate.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btBajarUpdate.TabIndex = 24
        Me.btBajarUpdate.Text = "Bajar"
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(12, 95)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(199, 23)
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX4.TabIndex = 49
        Me.LabelX4.Text = "Actualización de App:"
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(12, 153)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(199, 23)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX1.TabIndex = 50
        Me.LabelX1.Text = "Buscar Flag:"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(12, 211)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(199, 23)
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX2.TabIndex = 51
        Me.LabelX2.Text = "Pedidos fiscales en Procesamiento:"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(12, 269)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(232, 23)
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX3.TabIndex = 52
        Me.LabelX3.Text = "Migración de pedidos de DECEMBER a SYBASE"
        '
        'lbNuevaVersion
        '
        Me.lbNuevaVersion.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbNuevaVersion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbNuevaVersion.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNuevaVersion.ForeColor = System.Drawing.Color.Black
        Me.lbNuevaVersion.Location = New System.Drawing.Point(283, 123)
        Me.lbNuevaVersion.Name = "lbNuevaVersion"
        Me.lbNuevaVersion.Size = New System.Drawing.Size(290, 33)
        Me.lbNuevaVersion.TabIndex = 105
        Me.lbNuevaVersion.Text = "null"
        Me.lbNuevaVersion.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbNuevaVersion.WordWrap = True
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(12, 327)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(274, 23)
        Me.LabelX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX5.TabIndex = 107
        Me.LabelX5.Text = "Actualizar Codigos Qr en Tabla"
        '
        'btActualizarQR
        '
        Me.btActualizarQR.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btActualizarQR.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btActualizarQR.Location = New System.Drawing.Point(202, 356)
        Me.btActualizarQR.Name = "btActualizarQR"
        Me.btActualizarQR.Size = New System.Drawing.Size(75, 23)
        Me.btActualizarQR.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btActualizarQR.TabIndex = 106
        Me.btActualizarQR.Text = "Actualizar"
        '
        'lbActualizarQR
        '
        Me.lbActualizarQR.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbActualizarQR.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbActualizarQR.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbActualizarQR.ForeColor = System.Drawing.Color.Black
        Me.lbActualizarQR.Location = New System.Drawing.Point(293, 356)
        Me.lbActualizarQR.Name = "lbActualizarQR"
        Me.lbActualizarQR.Size = New System.Drawing.Size(424, 23)
        Me.lbActualizarQR.TabIndex = 108
        Me.lbActualizarQR.Text = "null"
        '
        'lbxFlag
        '
        Me.lbxFlag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbxFlag.FormattingEnabled = True
        Me.lbxFlag.Location = New System.Drawing.Point(365, 269)
        Me.lbxFlag.Name = "lbxFlag"
        Me.lbxFlag.Size = New System.Drawing.Size(175, 197)
        Me.lbxFlag.TabIndex = 109
        Me.lbxFlag.Visible = False
        '
        'lbFlag
        '
        Me.lbFlag.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lbFlag.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbFlag.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFlag.ForeColor = System.Drawing.Color.Black
        Me.lbFlag.Location = New System.Drawing.Point(365, 472)
        Me.lbFlag.Name = "lbFlag"
        Me.lbFlag.Size = New System.Drawing.Size(353, 23)
        Me.lbFlag.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.lbFlag.TabIndex = 110
        Me.lbFlag.Text = "null"
        Me.lbFlag.Visible = False
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX6.ForeColor = System.Drawing.Color.Black
        Me.LabelX6.Location = New System.Drawing.Point(12, 385)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(274, 23)
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX6.TabIndex = 111
        Me.LabelX6.Text = "Reset de Tabla de Flags"
        '
        'btReset
        '
        Me.btReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btReset.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btReset.Location = New System.Drawing.Point(202, 414)
        Me.btReset.Name = "btReset"
        Me.btReset.Size = New System.Drawing.Size(75, 23)
        Me.btReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btReset.TabIndex = 112
        Me.btReset.Text = "Reset"
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(12, 443)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(274, 23)
        Me.LabelX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX7.TabIndex = 113
        Me.LabelX7.Text = "Subir Log Actividades y la BD SQL"
        '
        'btLogs
        '
        Me.btLogs.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btLogs.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btLogs.Location = New System.Drawing.Point(202, 472)
        Me.btLogs.Name = "btLogs"
        Me.btLogs.Size = New System.Drawing.Size(75, 23)
        Me.btLogs.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btLogs.TabIndex = 114
        Me.btLogs.Text = "Upload"
        '
        'btTruncate
        '
        Me.btTruncate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btTruncate.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btTruncate.Location = New System.Drawing.Point(202, 530)
        Me.btTruncate.Name = "btTruncate"
        Me.btTruncate.Size = New System.Drawing.Size(75, 23)
        Me.btTruncate.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btTruncate.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btInsertTransDB})
        Me.btTruncate.TabIndex = 116
        Me.btTruncate.Text = "Truncate"
        '
        'btInsertTransDB
        '
        Me.btInsertTransDB.GlobalItem = False
        Me.btInsertTransDB.Name = "btInsertTransDB"
        Me.btInsertTransDB.Text = "Insert TransDB"
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(12, 501)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(274, 23)
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX8.TabIndex = 115
        Me.LabelX8.Text = "Truncar BD"
        '
        'btPrnReports
        '
        Me.btPrnReports.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btPrnReports.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btPrnReports.Location = New System.Drawing.Point(202, 588)
        Me.btPrnReports.Name = "btPrnReports"
        Me.btPrnReports.Size = New System.Drawing.Size(75, 23)
        Me.btPrnReports.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btPrnReports.TabIndex = 118
        Me.btPrnReports.Text = "Actualizar"
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Black
        Me.LabelX9.Location = New System.Drawing.Point(12, 559)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(274, 23)
        Me.LabelX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX9.TabIndex = 117
        Me.LabelX9.Text = "Actualizar Tabla PrnReports"
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX10.ForeColor = System.Drawing.Color.Black
        Me.LabelX10.Location = New System.Drawing.Point(12, 39)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(232, 23)
        Me.LabelX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX10.TabIndex = 120
        Me.LabelX10.Text = "Cerrar Trans. Abiertas DECEMBER:"
        '
        'btIFTrans
        '
        Me.btIFTrans.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btIFTrans.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btIFTrans.Location = New System.Drawing.Point(202, 68)
        Me.btIFTrans.Name = "btIFTrans"
        Me.btIFTrans.Size = New System.Drawing.Size(75, 23)
        Me.btIFTrans.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btIFTrans.TabIndex = 119
        Me.btIFTrans.Text = "Verificar"
        '
        'picInfoPrnReports
        '
        Me.picInfoPrnReports.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picInfoPrnReports.Image = CType(resources.GetObject("picInfoPrnReports.Image"), System.Drawing.Image)
        Me.picInfoPrnReports.Location = New System.Drawing.Point(283, 589)
        Me.picInfoPrnReports.Name = "picInfoPrnReports"
        Me.picInfoPrnReports.Size = New System.Drawing.Size(24, 22)
        Me.picInfoPrnReports.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picInfoPrnReports.TabIndex = 10024
        Me.picInfoPrnReports.TabStop = False
        '
        'FrmPanelActualizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 626)
        Me.Controls.Add(Me.picInfoPrnReports)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.btIFTrans)
        Me.Controls.Add(Me.btPrnReports)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.btTruncate)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.btLogs)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.btReset)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.lbFlag)
        Me.Controls.Add(Me.lbxFlag)
        Me.Controls.Add(Me.lbActualizarQR)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.btActualizarQR)
        Me.Controls.Add(Me.lbNuevaVersion)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.btBajarUpdate)
        Me.Controls.Add(Me.btMigrarFE)
        Me.Controls.Add(Me.ckEstaSuper)
        Me.Controls.Add(Me.btnPrintConf)
        Me.Controls.Add(Me.btnAnulPed)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(Global.MiveZa.My.Resources.Fuentes.FontNameSpacial, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPanelActualizacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Panel de Actualización"
        CType(Me.picInfoPrnReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ckEstaSuper As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnPrintConf As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAnulPed As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btMigrarFE As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btBajarUpdate As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNuevaVersion As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btActualizarQR As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbActualizarQR As DevComponents.DotNetBar.LabelX
    Friend WithEvents btVerProgramacion As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbxFlag As System.Windows.Forms.ListBox
    Friend WithEvents lbFlag As DevComponents.DotNetBar.LabelX
    Friend WithEvents btFlagPorDefecto As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btLogs As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btTruncate As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btInsertTransDB As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btPrnReports As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btIFTrans As DevComponents.DotNetBar.ButtonX
    Friend WithEvents picInfoPrnReports As PictureBox
End Class
