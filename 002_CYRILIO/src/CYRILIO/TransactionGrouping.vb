' Gives group numbers to transactions in their input order and returns new objects that copy
' TipoFac, NumeroD and TipoCli.
Imports Licensing

Namespace CYRILIO
Public Class TransactionGrouping

    Public Shared Function putTransaccionesLibroAgrupar(lTransacciones As List(Of cTransacionesLibrosAgrupadas)) As List(Of cTransacionesLibrosAgrupadas)
        Dim i As Integer = 0
        Dim TipoCliAnt As Integer = 99
        Dim laReturn As New List(Of cTransacionesLibrosAgrupadas)
        For Each La In lTransacciones
            ' A new group starts when TipoCli differs from the previous one, when TipoCli is 0, or
            ' when TipoFac matches a fixed string. For example, TipoCli 1,1,2 gives groups 1,1,2.
            i += If(TipoCliAnt <> La.TipoCli Or La.TipoCli = 0 Or La.TipoFac = StringTable.GetString(61194), 1, 0) 'al cambio de Tipo cliente suma otro grupo

            laReturn.Add(New cTransacionesLibrosAgrupadas With {.TipoFac = La.TipoFac, .NumeroD = La.NumeroD, .TipoCli = La.TipoCli, .Grupo = i})
            TipoCliAnt = La.TipoCli
        Next
        Return laReturn
    End Function
End Class
End Namespace
