''' <summary>
''' Query values FiscalPrinter passes to PrinterApi.EstadoImpresora. Consultar asks for the full status reply
''' (status in field 3, last invoice in field 9, last Z in field 11), the same "S" query RigaVe sends to its
''' driver, whose reply FiscalPrinter reads field by field alike.
''' </summary>
Public Class ValCnf
    Public Const Consultar As String = "S"
End Class
