' Declares entry points in the WinFis32 library for serial-port fiscal printing, so callers can
' reach them directly through the module with no wrapper. OpenComFiscal takes a port and a mode
' and returns an Integer. The other calls, apart from SetModoEpson and VersionDLLFiscal, each take
' an Integer handle parameter.
Namespace Licensing
Module FiscalPrinterNative

    Declare Function OpenComFiscal _
     Lib "WinFis32" Alias "OpenComFiscal" ( _
     ByVal port As Integer, _
     ByVal mode As Integer) As Integer
    Declare Function SetModoEpson _
     Lib "WinFis32" Alias "SetModoEpson" ( _
     ByVal mode As Integer) As Integer
    Declare Function SearchPrn _
     Lib "WinFis32" Alias "SearchPrn" ( _
     ByVal handle As Integer) As Integer
    ''' <summary>
    ''' The packet is passed as a ByRef String. With the default ANSI marshaling of Declare, the
    ''' native side gets a buffer it can change, and any text it writes back replaces the caller's
    ''' variable.
    ''' </summary>
    Declare Function MandaPaqueteFiscal Lib "WinFis32" _
     Alias "MandaPaqueteFiscal" ( _
     ByVal handle As Integer, _
     ByRef packet As String) As Integer
    ''' <summary>
    ''' The response comes back by overwriting the String variable passed in. If the caller passes a
    ''' literal or an expression, the text written back is lost.
    ''' </summary>
    Declare Function UltimaRespuesta Lib "WinFis32" _
     Alias "UltimaRespuesta" ( _
     ByVal handle As Integer, _
     ByRef response As String) As Integer
    Declare Function InitFiscal _
     Lib "WinFis32" Alias "InitFiscal" ( _
     ByVal handle As Integer) As Integer
    ''' <summary>
    ''' Both statuses come back through the ByRef Integers, separately from the Integer the function
    ''' returns.
    ''' </summary>
    Declare Function UltimoStatus _
     Lib "WinFis32" Alias "UltimoStatus" ( _
     ByVal handle As Integer, _
     ByRef printerStatus As Integer, _
     ByRef fiscalStatus As Integer) As Integer
    Declare Function CloseComFiscal _
     Lib "WinFis32" Alias "CloseComFiscal" ( _
     ByVal handle As Integer) As Integer
    Declare Function VersionDLLFiscal _
     Lib "WinFis32" Alias "VersionDLLFiscal" () As Integer
End Module

End Namespace
