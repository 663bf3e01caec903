''' <summary>
''' Dialog that shows sEstaCmd and colors its three tiles with mtColor; mtRptX and mtRptZ each queue
''' a different control code for sEstaCmd through SpoolerQueries.putCmdControl, then close.
''' </summary>
Public Class FrmControlSend
    ''' <summary>
    ''' Set this before the form is shown, because Load displays it and both sending tiles pass it
    ''' on.
    ''' </summary>
    Public sEstaCmd As String
    Public mtColor As Color

    Private Sub FrmControlSend_Load(sender As Object, e As EventArgs) Handles Me.Load
        lbEsta.Text = sEstaCmd
        ' Both color properties get the same value, so each tile shows one color.
        mtDoc.TileStyle.BackColor = mtColor
        mtDoc.TileStyle.BackColor2 = mtColor
        mtRptX.TileStyle.BackColor = mtColor
        mtRptX.TileStyle.BackColor2 = mtColor
        mtRptZ.TileStyle.BackColor = mtColor
        mtRptZ.TileStyle.BackColor2 = mtColor
    End Sub

    Private Sub mtRptX_Click(sender As Object, e As EventArgs) Handles mtRptX.Click
        SpoolerQueries.putCmdControl(sEstaCmd, "546")
        Me.Close()
    End Sub

    Private Sub mtRptZ_Click(sender As Object, e As EventArgs) Handles mtRptZ.Click
        SpoolerQueries.putCmdControl(sEstaCmd, "546654")
        Me.Close()
    End Sub

    Private Sub mtDoc_Click(sender As Object, e As EventArgs) Handles mtDoc.Click
        Me.Close()
    End Sub
End Class
