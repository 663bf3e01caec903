Namespace SpoolFisLib
    ''' <summary>
    ''' Maker codes (cConfig.CodFabricante) of the printers that take a reset command; PrinterDispatcher.ResetPrinter
    ''' handles these four codes.
    ''' </summary>
    Public Class tfhkaif
        Public Const Thefactory As String = "TF"
        Public Const Tfhka As String = "BE"
        Public Const FiscalDatecsCom As String = "PE"
        Public Const BixlonCom As String = "IT"
    End Class
End Namespace
