''' <summary>
''' Holds a selected country, with its code and description, and the selected state, city and
''' municipality as text. It also holds the candidate states, cities and municipalities as cEntidad
''' lists.
''' </summary>
Public Class cDemografia
    Public Property Pais As String
    Public Property PaisDescrip As String
    Public Property sPais As String
    Public Property sEstado As String
    Public Property sCiudad As String
    Public Property sMunicipio As String
    Public Property lEstados As List(Of cEntidad)
    Public Property lCiudad As List(Of cEntidad)
    Public Property lMunicipio As List(Of cEntidad)
End Class
