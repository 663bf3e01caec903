Imports System.Configuration

''' <summary>
''' Addresses the program downloads from. The front-end package URL of the update (FrmPanelActualizacion)
''' is read from the appSettings key "UrlDllFrontend" (no literal is visible in the code; empty when unset).
''' </summary>
Public Class Constantes
    Public Class URLS
        Public Shared ReadOnly Property URL_DLL_FRONTEND As String
            Get
                Return If(ConfigurationManager.AppSettings("UrlDllFrontend"), "")
            End Get
        End Property
    End Class
End Class
