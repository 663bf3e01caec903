' Search criteria: a date range, a serial, and a Z index.
Namespace CYRILIO
Public Class cBuscar
    Public Property FechaDesde As DateTime
    Public Property FechaHasta As DateTime
    Public Property sSerial As String
    Public Property ZIndex As Integer

End Class
End Namespace
