Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Splash
    Inherits System.Windows.Forms.Form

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
        Me.lDown = New System.Windows.Forms.Label
        Me.pbDown = New System.Windows.Forms.ProgressBar
        Me.bgW = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'lDown
        '
        Me.lDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lDown.AutoSize = True
        Me.lDown.BackColor = System.Drawing.Color.Transparent
        Me.lDown.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lDown.ForeColor = System.Drawing.Color.White
        Me.lDown.Location = New System.Drawing.Point(0, 323)
        Me.lDown.Name = "lDown"
        Me.lDown.Size = New System.Drawing.Size(154, 13)
        Me.lDown.TabIndex = 2
        Me.lDown.Text = "Descargando"
        Me.lDown.Visible = False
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
        Me.Controls.Add(Me.lDown)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Splash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lDown As System.Windows.Forms.Label
    Friend WithEvents pbDown As System.Windows.Forms.ProgressBar
    Friend WithEvents bgW As System.ComponentModel.BackgroundWorker
End Class
End Namespace
