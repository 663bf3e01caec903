' Exposes the exports of pnpdll.dll through platform invoke, each under a readable managed name.
' Every binding takes and returns only String values, so quantities, amounts, rates, dates and
' ports travel as text, and callers must parse any result from the returned string. The module
' keeps no state and enforces no call order, such as opening a port before printing. Because it is
' a Module, its functions are shared and need no instance.
Imports System.Runtime.InteropServices

Namespace Licensing
Module PfPrinterNative

    ''' <summary>
    ''' Every DllImport below uses this one constant, so pointing the file at a different library
    ''' means changing only this value.
    ''' </summary>
    Const DllName As String = "pnpdll.dll"

    ''' <summary>
    ''' No CharSet is given, so strings are marshaled as ANSI text. EntryPoint names the export,
    ''' which lets the managed name differ from it.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFabrefiscal")> _
    Public Function OpenFiscalDocument( _
     ByVal clientName As String, _
     ByVal clientId As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFtotal")> _
    Public Function GetTotal() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFrepz")> _
    Public Function ZReport() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFrepx")> _
    Public Function XReport() As String
    End Function

    ''' <summary>
    ''' All four line values are strings, including quantity and amount, so the caller must format
    ''' the numbers as text.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFrenglon")> _
    Public Function PrintLine( _
     ByVal description As String, _
     ByVal quantity As String, _
     ByVal amount As String, _
     ByVal tax As String) As String
    End Function

    ''' <summary>
    ''' The port is a string here, unlike the Integer port in the WinFis32 bindings.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFabrepuerto")> _
    Public Function OpenPort( _
     ByVal port As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFcierrapuerto")> _
    Public Function ClosePort() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFDisplay950")> _
    Public Function DisplayText( _
     ByVal text As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFAbreNF")> _
    Public Function OpenInvoice() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFLineaNF")> _
    Public Function InvoiceLine( _
     ByVal text As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFCierraNF")> _
    Public Function CloseInvoice() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFCortar")> _
    Public Function CutPaper() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFTfiscal")> _
    Public Function SetFiscalText( _
     ByVal text As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFparcial")> _
    Public Function PartialCut() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFSerial")> _
    Public Function GetSerialNumber() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFtoteconomico")> _
    Public Function GetEconomicTotal() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFCancelaDoc")> _
    Public Function CancelDocument( _
     ByVal text As String, _
     ByVal amount As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFGaveta")> _
    Public Function OpenDrawer() As String
    End Function

    ''' <summary>
    ''' The six refund arguments are positional and unnamed. Marshaling maps value1 through value6
    ''' by position, so their order must match the export's parameter order exactly.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFDevolucion")> _
    Public Function Refund( _
     ByVal value1 As String, _
     ByVal value2 As String, _
     ByVal value3 As String, _
     ByVal value4 As String, _
     ByVal value5 As String, _
     ByVal value6 As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFSlipON")> _
    Public Function SlipOn() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFSLIPOFF")> _
    Public Function SlipOff() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFestatus")> _
    Public Function GetStatus( _
     ByVal text As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFreset")> _
    Public Function Reset() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFendoso")> _
    Public Function Endorsement( _
     ByVal text1 As String, _
     ByVal text2 As String, _
     ByVal text3 As String, _
     ByVal text4 As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFvalida675")> _
    Public Function Validate675( _
     ByVal text1 As String, _
     ByVal text2 As String, _
     ByVal text3 As String, _
     ByVal option1 As String) As String
    End Function

    ''' <summary>
    ''' Nine positional strings, seven values followed by two texts, map by position onto the
    ''' PFCheque2 export. Reordering them here would send fields to the wrong slots without any
    ''' error.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFCheque2")> _
    Public Function PrintCheck( _
     ByVal value1 As String, _
     ByVal value2 As String, _
     ByVal value3 As String, _
     ByVal value4 As String, _
     ByVal value5 As String, _
     ByVal value6 As String, _
     ByVal value7 As String, _
     ByVal text1 As String, _
     ByVal text2 As String) As String
    End Function

    ''' <summary>
    ''' Date and time are both passed as strings, so the caller decides their format and nothing
    ''' here checks it.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFcambiofecha")> _
    Public Function ChangeDate( _
     ByVal newDate As String, _
     ByVal newTime As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFcambiatasa")> _
    Public Function ChangeTaxRate( _
     ByVal rate1 As String, _
     ByVal rate2 As String, _
     ByVal rate3 As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFBarra")> _
    Public Function Barcode( _
     ByVal code As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFVoltea")> _
    Public Function FlipPaper() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFLeereloj")> _
    Public Function ReadClock() As String
    End Function

    ''' <summary>
    ''' Selects the report range by start and end date. NumberMemoryReport below selects by start
    ''' and end number instead, and both take the report type as a third string.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFrepMemNF")> _
    Public Function InvoiceMemoryReport( _
     ByVal startDate As String, _
     ByVal endDate As String, _
     ByVal reportType As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFRepMemoriaNumero")> _
    Public Function NumberMemoryReport( _
     ByVal startNumber As String, _
     ByVal endNumber As String, _
     ByVal reportType As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFCambtipoContrib")> _
    Public Function ChangeTaxpayerType( _
     ByVal taxpayerType As String) As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFultimo")> _
    Public Function GetLastDocument() As String
    End Function

    ''' <summary>
    ''' This overload and the next bind to the same PFTipoImp export, one with no argument and one
    ''' with a single string. VB chooses between them by the number of arguments at the call site.
    ''' </summary>
    <DllImport(DllName, _
     EntryPoint:="PFTipoImp")> _
    Public Function GetPrintType() As String
    End Function

    <DllImport(DllName, _
     EntryPoint:="PFTipoImp")> _
    Public Function GetPrintType( _
     ByVal printType As String) As String
    End Function

End Module

End Namespace
