''' <summary>
''' Holds status strings alongside an integer count of pending documents.
''' </summary>
Public Class cEstado
    Property UltFact As String
    Property UltNC As String
    Property Estado As String
    Property EstadoNumero As String
    Property Topes As String
    Property DocPendientes As Integer
End Class
