''' <summary>
''' Holds station, type, command and date, three integer counters and a decimal total.
''' </summary>
Public Class cControlIF
    Property Estacion As String
    Property Tipo As String
    Property Comando As String
    Property Fecha As DateTime
    Property NFact As Integer
    Property NNC As Integer
    Property NError As Integer
    Property Total As Decimal

End Class
