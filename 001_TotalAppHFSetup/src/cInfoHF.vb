''' <summary>
''' The update server's info.json (Fecha, lArchivos, sMensaje), plus FechaHF: the installed
''' TotalAppHF.exe's date, set by Archivos.getInfoHF.
''' </summary>
Public Class cInfoHF
    Public Property Fecha As Date
    Public Property lArchivos As List(Of String)
    Public Property sMensaje As String
    Public Property FechaHF As Date
End Class
