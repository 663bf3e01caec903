''' <summary>
''' Holds a tax code, a description, an active flag and an extra string.
''' </summary>
Public Class cClientesReten
    Property CodTaxs As String
    Property Descrip As String
    Property Activo As Boolean
    Property Extra As String
End Class
