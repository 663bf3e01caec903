' Holds process-wide TalteRex instances (license data, connection parameters, three connectors,
' the current user and a text logger) that other modules use directly, such as
' ProcessTransaction's logging through TextLogger.
Imports MiveZa
Imports TalteRex


Namespace Global.App
Module SharedServices
    Public ConnectionString As String
    Public License As New TalteRex.Licencias.Licencia()
    Public LicenseData As TalteRex.Licencias.cLicDat = New TalteRex.Licencias.cLicDat() With {.sSerialIF = ""}
    Public ConnectionParameters As TalteRex.cParametrosConexion = New TalteRex.cParametrosConexion()
    Public ConnectorPrimary As New TalteRex.Conectar
    Public ConnectorSecondary As New TalteRex.Conectar
    Public ConnectorBackup As New TalteRex.Conectar
    Public TextLogger As New TalteRex.TXT.Txt
    Public CurrentUserInfo As New TalteRex.cUsuario
    Public LicenseResponse As New TalteRex.Licencias.cRespLicencia
End Module
End Namespace
