Namespace CYRILIO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AlertVen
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
        Me.components = New System.ComponentModel.Container
        Me.LbDoc = New System.Windows.Forms.Label
        Me.TimeMSg = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LbDoc
        '
        Me.LbDoc.BackColor = System.Drawing.Color.White
        Me.LbDoc.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDoc.ForeColor = System.Drawing.Color.Red
        Me.LbDoc.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LbDoc.Location = New System.Drawing.Point(9, 9)
        Me.LbDoc.Name = "LbDoc"
        Me.LbDoc.Size = New System.Drawing.Size(433, 132)
        Me.LbDoc.TabIndex = 41
        Me.LbDoc.Text = "No tiene ningun documento Vencido"
        Me.LbDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimeMSg
        '
        Me.TimeMSg.Interval = 10000
        '
        'frm_AlertVen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(451, 150)
        Me.Controls.Add(Me.LbDoc)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_AlertVen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Vencimiento"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LbDoc As System.Windows.Forms.Label
    Friend WithEvents TimeMSg As System.Windows.Forms.Timer
End Class
End Namespace
