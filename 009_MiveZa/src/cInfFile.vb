''' <summary>
''' Describes one file entry by Name, with three Boolean flags, a Long Peso and a Date Fecha.
''' </summary>
Public Class cInfFile
    Public Property Name As String
    Public Property App As Boolean
    Public Property Veri As Boolean
    Public Property Libr As Boolean
    Public Property Peso As Long
    Public Property Fecha As Date
End Class
