' Binds managed functions to exports of a native printer library so the rest of the program can
' call them like ordinary module members. Every declaration takes only string arguments and
' returns a string, so the caller formats numbers, dates and flags and parses any reply. The
' module keeps no state of its own, and nothing here enforces an order of calls, so any sequence
' the device needs is up to the calling code.
Imports MiveZa
Imports System.Runtime.InteropServices

Namespace Global.App
Module PnpPrinterNative
    ''' <summary>
    ''' Every import below refers to this constant, so changing it retargets them all at once. With
    ''' a bare file name the library is found through the normal Windows loader search. It is loaded
    ''' on the first call rather than at startup, so a missing file shows up only then, as
    ''' DllNotFoundException.
    ''' </summary>
    Private Const PnpDllName As String = "pnpdll.dll"
    ''' <summary>
    ''' The explicit EntryPoint fixes the export name, so renaming the managed function does not
    ''' break the binding. A misspelled export fails only when it is first called, with
    ''' EntryPointNotFoundException.
    ''' </summary>
    <DllImport(PnpDllName, EntryPoint:="PFabrefiscal")> _
    Public Function PFabrefiscal(ByVal customerName As String, ByVal taxId As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFtotal")> _
    Public Function PFtotal() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFrepz")> _
    Public Function PFrepz() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFrepx")> _
    Public Function PFrepx() As String
    End Function
    ''' <summary>
    ''' Quantity, amount and rate are passed as text, so the native side receives exactly the
    ''' characters the caller built; the decimal separator and padding are the caller's concern.
    ''' </summary>
    <DllImport(PnpDllName, EntryPoint:="PFrenglon")> _
    Public Function PFrenglon(ByVal description As String, ByVal quantity As String, ByVal amount As String, ByVal taxRate As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFabrepuerto")> _
    Public Function PFabrepuerto(ByVal portName As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFcierrapuerto")> _
    Public Function PFcierrapuerto() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFDisplay950")> _
    Public Function PFDisplay950(ByVal text As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFAbreNF")> _
    Public Function PFAbreNF() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFLineaNF")> _
    Public Function PFLineaNF(ByVal text As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFCierraNF")> _
    Public Function PFCierraNF() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFCortar")> _
    Public Function PFCortar() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFTfiscal")> _
    Public Function PFTfiscal(ByVal text As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFparcial")> _
    Public Function PFparcial() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFSerial")> _
    Public Function PFSerial() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFtoteconomico")> _
    Public Function PFtoteconomico() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFCancelaDoc")> _
    Public Function PFCancelaDoc(ByVal text As String, ByVal amount As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFGaveta")> _
    Public Function PFGaveta() As String
    End Function
    ''' <summary>
    ''' Arguments are marshalled by position, so the six strings must be passed in exactly this
    ''' order; the parameter names carry no meaning to the native export.
    ''' </summary>
    <DllImport(PnpDllName, EntryPoint:="PFDevolucion")> _
    Public Function PFDevolucion(ByVal customerName As String, ByVal taxId As String, ByVal invoiceNumber As String, ByVal printerSerial As String, ByVal invoiceDate As String, ByVal invoiceTime As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFSlipON")> _
    Public Function PFSlipON() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFSLIPOFF")> _
    Public Function PFSLIPOFF() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFestatus")> _
    Public Function PFestatus(ByVal text As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFreset")> _
    Public Function PFreset() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFendoso")> _
    Public Function PFendoso(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal options As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFvalida675")> _
    Public Function PFvalida675(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String) As String
    End Function
    ''' <summary>
    ''' All nine parameters are positional strings, so swapping any two still compiles because they
    ''' share one type, and only the printed result would show the mistake.
    ''' </summary>
    <DllImport(PnpDllName, EntryPoint:="PFCheque2")> _
    Public Function PFCheque2(ByVal payee As String, ByVal amount As String, ByVal amountInWords As String, ByVal place As String, ByVal chequeDate As String, ByVal year As String, ByVal options As String, ByVal line1 As String, ByVal line2 As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFcambiofecha")> _
    Public Function PFcambiofecha(ByVal newDate As String, ByVal newTime As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFcambiatasa")> _
    Public Function PFcambiatasa(ByVal rate1 As String, ByVal rate2 As String, ByVal rate3 As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFBarra")> _
    Public Function PFBarra(ByVal barcode As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFVoltea")> _
    Public Function PFVoltea() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFLeereloj")> _
    Public Function PFLeereloj() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFrepMemNF")> _
    Public Function PFrepMemNF(ByVal startDate As String, ByVal endDate As String, ByVal reportType As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFRepMemoriaNumero")> _
    Public Function PFRepMemoriaNumero(ByVal startNumber As String, ByVal endNumber As String, ByVal reportType As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFCambtipoContrib")> _
    Public Function PFCambtipoContrib(ByVal taxpayerType As String) As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFultimo")> _
    Public Function PFultimo() As String
    End Function
    ''' <summary>
    ''' This overload and the next bind to the same export. Visual Basic picks one by argument
    ''' count, so the native function receives either no argument or one string depending on which
    ''' overload is called.
    ''' </summary>
    <DllImport(PnpDllName, EntryPoint:="PFTipoImp")> _
    Public Function PFTipoImp() As String
    End Function
    <DllImport(PnpDllName, EntryPoint:="PFTipoImp")> _
    Public Function PFTipoImp(ByVal printerType As String) As String
    End Function
End Module
End Namespace
