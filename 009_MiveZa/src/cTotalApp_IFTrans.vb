' Plain data holder: FechaTicks as a Long, plus the Estacion and Datos strings.
Imports CydeTra

Public Class cTotalApp_IFTrans
    Public Property FechaTicks As Long
    Public Property Estacion As String
    Public Property Datos As String
End Class
