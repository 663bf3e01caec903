''' <summary>
''' Holds a station code, a name, an active flag and an extra string.
''' </summary>
Public Class cEstacion
    Property Codigo As String
    Property Estación As String
    Property Act As Boolean
    Property Vacio As String
End Class
