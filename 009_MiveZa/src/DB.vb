''' <summary>
''' Database constants of SpoolerQueries: the printer mark of a document left waiting, the log file of the pending
''' read (under ErrorLogPath) and the SQL date-time format.
''' </summary>
Public Class DB
    Public Const ELIMINADOR As String = "ELIMINADOR"
    Public Const LEER_TRANSACCIONES As String = "LeerTransacciones.sql"
    Public Const FormatoFechaHoraSQL As String = "yyyyMMdd HH:mm:ss"
End Class
