''' <summary>
''' A coded entry with a description, qualified by its Pais, Estado and Ciudad values.
''' </summary>
Public Class cEntidad
    Public Property Pais As String
    Public Property Estado As String
    Public Property Ciudad As String
    Public Property Cod As String
    Public Property Descrip As String
End Class
