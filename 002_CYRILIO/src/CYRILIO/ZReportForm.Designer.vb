Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZReportForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbSerial = New DevComponents.DotNetBar.LabelX()
        Me.lbRango = New DevComponents.DotNetBar.LabelX()
        Me.lstZ = New System.Windows.Forms.ListBox()
        Me.btGuardar = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'lbSerial
        '
        Me.lbSerial.Location = New System.Drawing.Point(12, 12)
        Me.lbSerial.Name = "lbSerial"
        Me.lbSerial.Size = New System.Drawing.Size(360, 20)
        Me.lbSerial.TabIndex = 0
        '
        'lbRango
        '
        Me.lbRango.Location = New System.Drawing.Point(12, 36)
        Me.lbRango.Name = "lbRango"
        Me.lbRango.Size = New System.Drawing.Size(360, 20)
        Me.lbRango.TabIndex = 1
        '
        'lstZ
        '
        Me.lstZ.Location = New System.Drawing.Point(12, 62)
        Me.lstZ.Name = "lstZ"
        Me.lstZ.Size = New System.Drawing.Size(360, 134)
        Me.lstZ.TabIndex = 2
        '
        'btGuardar
        '
        Me.btGuardar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btGuardar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btGuardar.Location = New System.Drawing.Point(236, 204)
        Me.btGuardar.Name = "btGuardar"
        Me.btGuardar.Size = New System.Drawing.Size(136, 23)
        Me.btGuardar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btGuardar.TabIndex = 3
        Me.btGuardar.Text = "Guardar Z"
        '
        'ZReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 236)
        Me.Controls.Add(Me.btGuardar)
        Me.Controls.Add(Me.lstZ)
        Me.Controls.Add(Me.lbRango)
        Me.Controls.Add(Me.lbSerial)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ZReportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Guardar Z"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbSerial As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbRango As DevComponents.DotNetBar.LabelX
    Friend WithEvents lstZ As System.Windows.Forms.ListBox
    Friend WithEvents btGuardar As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
