''' <summary>
''' Database constants of SpoolerQueries: the printer mark of a document left waiting, the log file of the pending
''' read (under ErrorLogPath), the SQL date-time format and the SQL Server connection string
''' (server, database, password, user).
''' </summary>
Public Class DB
    Public Const ELIMINADOR As String = "ELIMINADOR"
    Public Const LEER_TRANSACCIONES As String = "LeerTransacciones.sql"
    Public Const FormatoFechaHoraSQL As String = "yyyyMMdd HH:mm:ss"
    Public Const ConexionNW As String = "Data Source={0};Initial Catalog={1};Password={2};User ID={3}"
End Class
