''' <summary>
''' Pairs an integer code with a description, without any geographic qualifiers.
''' </summary>
Public Class cEntidadMini
    Public Property cod As Integer
    Public Property descrip As String
End Class
