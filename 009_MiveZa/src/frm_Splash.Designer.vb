<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Splash
    Inherits System.Windows.Forms.Form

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
        Me.lbDown = New System.Windows.Forms.Label()
        Me.pbDown = New System.Windows.Forms.ProgressBar()
        Me.bgW = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'lbDown
        '
        Me.lbDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbDown.AutoSize = True
        Me.lbDown.BackColor = System.Drawing.Color.Transparent
        Me.lbDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDown.ForeColor = System.Drawing.Color.White
        Me.lbDown.Location = New System.Drawing.Point(0, 323)
        Me.lbDown.Name = "lbDown"
        Me.lbDown.Size = New System.Drawing.Size(154, 13)
        Me.lbDown.TabIndex = 2
        Me.lbDown.Text = "lbDown"
        Me.lbDown.Visible = False
        '
        'pbDown
        '
        Me.pbDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbDown.Location = New System.Drawing.Point(0, 339)
        Me.pbDown.Name = "pbDown"
        Me.pbDown.Size = New System.Drawing.Size(554, 15)
        Me.pbDown.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbDown.TabIndex = 1
        Me.pbDown.Visible = False
        '
        'frm_Splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(552, 353)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbDown)
        Me.Controls.Add(Me.lbDown)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Splash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbDown As System.Windows.Forms.Label
    Friend WithEvents pbDown As System.Windows.Forms.ProgressBar
    Friend WithEvents bgW As System.ComponentModel.BackgroundWorker

End Class
