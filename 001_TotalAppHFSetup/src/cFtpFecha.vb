''' <summary>
''' Result of Archivos.getDateAppFTP: whether the FTP copy is newer, and its date.
''' </summary>
Public Class cFtpFecha
    Public Property Actualizar As Boolean
    Public Property Fecha As Date
End Class
