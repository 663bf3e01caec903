' Plain property holder grouping a server, database name, prefix, connection string and period.
Namespace CYRILIO
Public Class ContabCnx
    Public Property Server      As String
    Public Property DatabaseName As String
    Public Property Prefijo     As String
    Public Property ConnectionString As String
    Public Property Periodo     As String
End Class
End Namespace
