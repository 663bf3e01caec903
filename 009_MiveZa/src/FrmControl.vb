' Shows one colored tile per control record from SpoolerQueries and rebuilds them through a
' BackgroundWorker. The worker is started when the form is first shown, on each timer tick and on
' a double-click of Status. The worker only hands addItems back to the form's thread, with
' CProg.IsRunning set while it runs. Clicking a tile opens FrmControlSend modally with that tile's
' name and color.
#Region "Imports"

Imports DevComponents.DotNetBar
Imports TalteRex.Extensiones.Extensiones
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Metro

#End Region

Public Class FrmControl


#Region "Chained Events"

#Region "Form"

    Private Sub FrmControl_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        My.Forms.FrmPpal.Close()
    End Sub

    Private Sub FrmControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.white
        Me.SettingsButtonVisible = True
    End Sub

    Private Sub FrmControl_SettingsButtonClick(sender As Object, e As EventArgs) Handles Me.SettingsButtonClick
        ' Polling stops before the modal settings dialog opens, so no refresh runs while it is
        ' shown.
        Timer.Enabled = False
        My.Forms.FrmConf.ShowDialog()
    End Sub

    Private Sub FrmControl_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            ' The worker and timer start only when at least one record exists. An exception raised
            ' before the timer is enabled is swallowed, leaving no tiles and no polling.
            If SpoolerQueries.getCountControlIF() > 0 Then
                'llenartedatos
                Worker.RunWorkerAsync()
                Timer.Enabled = True

            Else
                Dim result As MsgBoxResult = MsgBox("No hay control de documentos disponibles", MsgBoxStyle.OkOnly, App.ProgramSettings.ProgramInfo.sNombre)
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Timer"

    Private Sub addItems()
        ' Each refresh clears the old tiles and rebuilds them from scratch, so the tiles always
        ' match the latest query.
        If ItemContainer.SubItems.Count > 0 Then
            ItemContainer.SubItems.Clear()
        End If

        Dim n As Integer = 0
        For Each item In SpoolerQueries.getControlIF()

            Dim sTitle As String = String.Format("CAJA: {0}" & vbCrLf & "#DOC {1}" & vbCrLf & "#NC {2}" & vbCrLf & "#ERROR {3}" & vbCrLf & "Total: {4}" & vbCrLf & "FECHA: {5}", item.Estacion, item.NFact, item.NNC, item.NError, stNum(item.Total), item.Fecha.ToString("dd/MM/yyyy"))
            ' The tile's Name holds the station, which clickMTCaja later passes on.
            Dim mt As New MetroTileItem With {.Name = item.Estacion, .Text = sTitle}
            mt.TileSize = New Size(180, 140)

            With mt
                ' The color comes from the tile's position n, and five colors repeat once: the
                ' seventh tile (n=6) gets the same purple as the second. From the eleventh tile
                ' (n=10) no case matches, so it keeps its default style. BackColor2 copies
                ' BackColor, so each tile is one flat color.
                Select Case n
                    Case 0, 5
                        .TileStyle.BackColor = Color.FromArgb(255, 96, 2)
                        .TileStyle.BackColor2 = .TileStyle.BackColor
                    Case 1, 6
                        .TileStyle.BackColor = Color.FromArgb(103, 58, 183)
                        .TileStyle.BackColor2 = .TileStyle.BackColor
                    Case 2, 7
                        .TileStyle.BackColor = Color.FromArgb(32, 149, 242)
                        .TileStyle.BackColor2 = .TileStyle.BackColor
                    Case 3, 8
                        .TileStyle.BackColor = Color.FromArgb(232, 29, 98)
                        .TileStyle.BackColor2 = .TileStyle.BackColor
                    Case 4, 9
                        .TileStyle.BackColor = Color.FromArgb(0, 150, 136)
                        .TileStyle.BackColor2 = .TileStyle.BackColor
                End Select
            End With

            ItemContainer.SubItems.Add(mt)
            AddHandler mt.Click, AddressOf clickMTCaja
            n += 1
        Next
    End Sub

    Private Sub clickMTCaja(sender As Object, e As EventArgs)
        ' The cast holds because this handler is only attached in addItems.
        Dim mt As MetroTileItem = DirectCast(sender, MetroTileItem)
        My.Forms.FrmControlSend.sEstaCmd = mt.Name
        My.Forms.FrmControlSend.mtColor = mt.TileStyle.BackColor
        Dim r = My.Forms.FrmControlSend.ShowDialog
    End Sub

    ''' <summary>
    ''' The IsBusy check stops a second RunWorkerAsync while a run is still going, because that call
    ''' would throw.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        'llenartedatos
        If Not Worker.IsBusy Then
            Worker.RunWorkerAsync()
        End If
    End Sub
#End Region


#End Region

#Region "Methods"

#Region "Threading"

    Private Sub Status_DoubleClick(sender As Object, e As EventArgs) Handles Status.DoubleClick
        'llenartedatos
        If Not Worker.IsBusy Then
            Worker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Invoke waits for addItems to finish, so RunWorkerCompleted only fires after the tiles are
    ''' rebuilt.
    ''' </summary>
    Private Sub Worker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Worker.DoWork
        CProg.IsRunning = True
        ' The tiles are rebuilt on the window's thread, which also draws them.
        Me.Invoke(New MethodInvoker(AddressOf addItems))
    End Sub

    Private Sub Worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        CProg.IsRunning = False
        Me.Refresh()
    End Sub

#End Region

#End Region

End Class
