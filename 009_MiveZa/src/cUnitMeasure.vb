''' <summary>
''' Pairs a unit of measure's GUID with its ID; data only.
''' </summary>
Public Class cUnitMeasure
    Public Property UMGUID As String
    Public Property UMID As String
End Class
