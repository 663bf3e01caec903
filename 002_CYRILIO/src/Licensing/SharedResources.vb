' Holds one shared Conectar instance and one cRespLicencia, both created when the module is
' initialized.
Namespace Licensing

Module SharedResources
    Public Connection As New TalteRex.Conectar()
    Public LicenseResponse As New CYRILIO.cRespLicencia()

End Module

End Namespace
