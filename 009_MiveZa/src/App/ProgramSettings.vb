' Builds one shared program-information record when the module loads, filling its text fields from
' embedded strings and setting FechaV to 45 days after the compile date reported by a licence
' object.
Imports MiveZa
Namespace Global.App
Module ProgramSettings
    ''' <summary>
    ''' Used here only to supply the compile date that FechaV is counted from.
    ''' </summary>
    Private oLicencia As New TalteRex.Licencias.Licencia()
    Public ProgramInfo As New TalteRex.cDatosPrograma With {
        .FormFirst = New Form(),
        .Tipo_Licencia = 2,
        .ID_Programa = EmbeddedStrings.ReadString(364215),
        .Nombre_Programa = EmbeddedStrings.ReadString(364222),
        .sNombre = EmbeddedStrings.ReadString(364249),
        .IniApp = EmbeddedStrings.ReadString(364318),
        .Version = EmbeddedStrings.ReadString(364325),
        .sApiKey = EmbeddedStrings.ReadString(364332),
        .demo = False,
        .FechaV = oLicencia.getFechaCompilacion.AddDays(45),
        .Developer = False
    }
End Module
End Namespace
