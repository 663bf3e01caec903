''' <summary>
''' Pairs a `NumeroD` string, which defaults to empty, with an integer `NroUnico`.
''' </summary>
Public Class cUtlTransaccionProcesada
    Property NumeroD As String = ""
    Property NroUnico As Integer
End Class
