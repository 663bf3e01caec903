' Splash form that prepares the shared connection on load, loads the stored configuration and
' picks a background image from it. Its timer then shows FrmPpal and closes the splash.
Imports App

Public Class FrmSplashFactElec
    Private Sub Close_Form(sender As Object, e As EventArgs) Handles Tiempo.Tick
        Dim oForm As Form = My.Forms.FrmPpal
        oForm.Show()
        Me.Close()
    End Sub
    Private Sub Load_INV_Form(sender As Object, e As EventArgs) Handles MyBase.Load
        SharedServices.ConnectionParameters = SharedServices.ConnectorPrimary.Conexion()

        Dim oC As CydeTra.cConfig = ConfigStore.LoadConfig()
        Try
            ' Uses And rather than AndAlso, so CodFabricante is read even when oFactElec is
            ' Nothing. A Nothing config or a failed load goes to the Catch branch instead.
            If Not IsNothing(oC.oFactElec) And oC.CodFabricante <> "VP" Then
                Me.BackgroundImage = Resources2.LogoFactElec
            Else
                Me.BackgroundImage = Resources2.LogoApp
                ' A 5 ms interval makes the splash give way to the main form almost at once when
                ' only the application logo is shown.
                Tiempo.Interval = 5
            End If


        Catch ex As Exception
            Me.BackgroundImage = Resources2.LogoApp
            Tiempo.Interval = 5
        End Try
        Tiempo.Enabled = True
    End Sub
End Class
