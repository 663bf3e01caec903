' Plain data holder pairing Sucu and DescripSucu with a day, date, license text, version, country
' and an Int16 Reconversion value.
Namespace CYRILIO
Public Class cEmpresas
    Public Property Sucu() As String
    Public Property DescripSucu() As String
    Public Property Day() As Integer
    Public Property Fecha() As DateTime
    Public Property License() As String
    Public Property Version() As Integer
    Public Property Pais() As String
    Public Property Reconversion() As Int16

End Class
End Namespace
