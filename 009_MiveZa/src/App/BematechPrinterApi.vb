' Declares the program's native entry points into BemaFI32.DLL, a printer library, plus two
' kernel32 functions, and holds four module-level fields that the calling code shares. Each
' Declare maps a VB name to the exact exported name given in its Alias. Callers invoke these as
' ordinary shared functions and get back the library's Int32 result. No logic runs here, so any
' order the printer needs between calls has to be kept by the callers and the native library.
' Because everything lives in one module, every caller in the process shares the same fields and
' the same loaded library.
Imports MiveZa
Namespace Global.App
''' <summary>
''' A Module has no instances and all its members are shared, so code anywhere in namespace App can
''' call these functions and read or write these fields without qualification.
''' </summary>
Module BematechPrinterApi
    ''' <summary>
    ''' This is a public mutable field with no locking, so concurrent callers can overwrite each
    ''' other's value. It has no initializer and reads 0 until something assigns it.
    ''' </summary>
    Public SequenceNumber As Int32 'VARIABLE GLOBAL USADA POR LAS FUNCIONES DE LECTURA DE RETORNO
    ''' <summary>
    ''' A String field without an initializer is Nothing until assigned, so code that uses it as a
    ''' path must check it first.
    ''' </summary>
    Public ReturnFilePath As String
    ''' <summary>
    ''' Nothing in this module sets or clears this field, so a message written after an earlier
    ''' failure stays until some caller overwrites it.
    ''' </summary>
    Public ErrorMessage As String
    ''' <summary>
    ''' Its Int32 type matches the ByRef Int32 parameter of BematechFiVerificaEstadoGaveta, so it
    ''' can be passed straight to that call and receive whatever the library writes there.
    ''' </summary>
    Public StatusCode As Int32 'VARIABLE GLOBAL USADA PARA DEVOLVER FLAG DE ESTADO DE GAVETA DE EFECTIVO

    ''' <summary>
    ''' None of these Declares has an Ansi, Unicode or Auto modifier, so strings are marshaled as
    ''' ANSI and converted to the system code page on the way in; characters that code page cannot
    ''' represent are altered in the conversion. The library is loaded at the first call to any of
    ''' these functions. A missing BemaFI32.DLL therefore raises DllNotFoundException at that call
    ''' rather than at startup, and an Alias the DLL does not export raises
    ''' EntryPointNotFoundException.
    ''' </summary>
    Declare Function BematechFiCambiaSimboloMoneda Lib "BemaFI32.DLL" Alias "Bematech_FI_CambiaSimboloMoneda" (ByVal simbolo As String) As Int32
    ''' <summary>
    ''' Every integer parameter and result uses Int32, which is 32 bits on every platform. VB's Long
    ''' is 64 bits and would not match a 32-bit native int. tipoAlicuota is passed by value as a
    ''' plain number.
    ''' </summary>
    Declare Function BematechFiProgramaAlicuota Lib "BemaFI32.DLL" Alias "Bematech_FI_ProgramaAlicuota" (ByVal alicuota As String, ByVal tipoAlicuota As Int32) As Int32
    Declare Function BematechFiProgramaHorarioDeVerano Lib "BemaFI32.DLL" Alias "Bematech_FI_ProgramaHorarioDeVerano" () As Int32
    ''' <summary>
    ''' Arguments are matched by position, not by name. Swapping the order of indice and
    ''' departamento in a declaration would still compile but would hand the native side the wrong
    ''' data.
    ''' </summary>
    Declare Function BematechFiCrearDepartamento Lib "BemaFI32.DLL" Alias "Bematech_FI_CrearDepartamento" ( _
       ByVal indice As Int32, _
       ByVal departamento As String) As Int32
    Declare Function BematechFiCrearTotalizadorSinIcms Lib "BemaFI32.DLL" Alias "Bematech_FI_CrearTotalizadorSinIcms" ( _
    ByVal indice As Int32, _
    ByVal totalizador As String) As Int32
    Declare Function BematechFiProgramaRedondeo Lib "BemaFI32.DLL" Alias "Bematech_FI_ProgramaRedondeo" () As Int32
    Declare Function BematechFiProgramaTruncamiento Lib "BemaFI32.DLL" Alias "Bematech_FI_ProgramaTruncamiento" () As Int32
    Declare Function BematechFiLineasEntreCupones Lib "BemaFI32.DLL" Alias "Bematech_FI_LineasEntreCupones" (ByVal lineas As Int32) As Int32
    Declare Function BematechFiEspacioEntreLineas Lib "BemaFI32.DLL" Alias "Bematech_FI_EspacioEntreLineas" (ByVal puntos As Int32) As Int32
    Declare Function BematechFiFuerzaImpactoAgujas Lib "BemaFI32.DLL" Alias "Bematech_FI_FuerzaImpactoAgujas" (ByVal fuerza As Int32) As Int32
    ''' <summary>
    ''' The flag arguments of the ActivaDesactiva family are bare integers. This module defines no
    ''' named constants for them, so whatever number a caller passes reaches the DLL unchanged.
    ''' </summary>
    Declare Function BematechFiActivaDesactivaReporteZAutomatico Lib "BemaFI32.DLL" Alias "Bematech_FI_ActivaDesactivaReporteZAutomatico" (ByVal flag As Int32) As Int32
    Declare Function BematechFiActivaDesactivaCuponAdicional Lib "BemaFI32.DLL" Alias "Bematech_FI_ActivaDesactivaCuponAdicional" (ByVal flag As Int32) As Int32
    Declare Function BematechFiActivaDesactivaVinculadoComprobanteNoFiscal Lib "BemaFI32.DLL" Alias "Bematech_FI_ActivaDesactivaVinculadoComprobanteNoFiscal" (ByVal flag As Int32) As Int32
    Declare Function BematechFiActivaDesactivaImpresionBitmapMA Lib "BemaFI32.DLL" Alias "Bematech_FI_ActivaDesactivaImpresionBitmapMA" (ByVal flag As Int32) As Int32
    Declare Function BematechFiHoraLimiteReporteZ Lib "BemaFI32.DLL" Alias "Bematech_FI_HoraLimiteReporteZ" (ByVal hora As String) As Int32
    ''' <summary>
    ''' This and most of the string-taking settings below do no validation or trimming here; text
    ''' longer or shorter than the printer accepts is passed through as is.
    ''' </summary>
    Declare Function BematechFiProgramaCliche Lib "BemaFI32.DLL" Alias "Bematech_FI_ProgramaCliche" (ByVal cliche As String) As Int32
    Declare Function BematechFiNumeroComprobanteFiscal Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroComprobanteFiscal" (ByVal numeroComprobante As String) As Int32
    Declare Function BematechFiAbreComprobanteDeVenta Lib "BemaFI32.DLL" Alias "Bematech_FI_AbreComprobanteDeVenta" ( _
       ByVal rif As String, _
       ByVal nombre As String) As Int32
    ''' <summary>
    ''' The Ex variant adds a third string, direccion, after the same rif and nombre pair as the
    ''' plain call.
    ''' </summary>
    Declare Function BematechFiAbreComprobanteDeVentaEx Lib "BemaFI32.DLL" Alias "Bematech_FI_AbreComprobanteDeVentaEx" ( _
   ByVal rif As String, _
   ByVal nombre As String,
   ByVal direccion As String) As Int32
    ''' <summary>
    ''' Each date and time component, and coo, travels as its own string, so padding is the caller's
    ''' choice. For example, CStr(5) sends "5", while Format(5, "00") sends "05".
    ''' </summary>
    Declare Function BematechFiAbreNotaDeCredito Lib "BemaFI32.DLL" Alias "Bematech_FI_AbreNotaDeCredito" ( _
       ByVal nombre As String, _
       ByVal numeroSerie As String, _
       ByVal rif As String, _
       ByVal dia As String, _
       ByVal mes As String, _
       ByVal ano As String, _
       ByVal hora As String, _
       ByVal minuto As String, _
       ByVal segundo As String, _
       ByVal coo As String) As Int32
    ''' <summary>
    ''' decimales is the only numeric parameter; quantity, unit value and discount are
    ''' already-formatted text. Under a culture that uses a comma as the decimal mark, CStr(1.5)
    ''' sends "1,5" exactly as written, because no conversion happens in this layer.
    ''' </summary>
    Declare Function BematechFiDevolucionArticulo Lib "BemaFI32.DLL" Alias "Bematech_FI_DevolucionArticulo" ( _
       ByVal codigo As String, _
       ByVal descripcion As String, _
       ByVal alicuota As String, _
       ByVal tipoCantidad As String, _
       ByVal cantidad As String, _
       ByVal decimales As Int32, _
       ByVal valorUnitario As String, _
       ByVal tipoDescuento As String, _
       ByVal descuento As String) As Int32
    ''' <summary>
    ''' The nine parameters have the same types and order as BematechFiDevolucionArticulo, so the
    ''' same argument-building code can feed either call.
    ''' </summary>
    Declare Function BematechFiVendeArticulo Lib "BemaFI32.DLL" Alias "Bematech_FI_VendeArticulo" ( _
       ByVal codigo As String, _
       ByVal descripcion As String, _
       ByVal alicuota As String, _
       ByVal tipoCantidad As String, _
       ByVal cantidad As String, _
       ByVal decimales As Int32, _
       ByVal valorUnitario As String, _
       ByVal tipoDescuento As String, _
       ByVal descuento As String) As Int32
    Declare Function BematechFiAumentaDescricaoItem Lib "BemaFI32.DLL" Alias "Bematech_FI_AumentaDescricaoItem" (ByVal descripcion As String) As Int32
    Declare Function BematechFiAnulaArticuloAnterior Lib "BemaFI32.DLL" Alias "Bematech_FI_AnulaArticuloAnterior" () As Int32
    Declare Function BematechFiAnulaArticuloGenerico Lib "BemaFI32.DLL" Alias "Bematech_FI_AnulaArticuloGenerico" (ByVal articulo As String) As Int32
    Declare Function BematechFiAnulaCupon Lib "BemaFI32.DLL" Alias "Bematech_FI_AnulaCupon" () As Int32
    Declare Function BematechFiCierraCuponReducido Lib "BemaFI32.DLL" Alias "Bematech_FI_CierraCuponReducido" ( _
       ByVal formaPago As String, _
       ByVal mensaje As String) As Int32
    Declare Function BematechFiCierraCupon Lib "BemaFI32.DLL" Alias "Bematech_FI_CierraCupon" ( _
       ByVal formaPago As String, _
       ByVal acrecimoDescuento As String, _
       ByVal tipoAcrecimoDescuento As String, _
       ByVal valorAcrecimoDescuento As String, _
       ByVal valorPago As String, _
       ByVal mensaje As String) As Int32
    ''' <summary>
    ''' indiceDepartamento is a String here, while BematechFiCrearDepartamento takes the index as
    ''' Int32. The same department number must therefore be converted to text for this call; for
    ''' example, index 3 becomes "3".
    ''' </summary>
    Declare Function BematechFiVendeArticuloDepartamento Lib "BemaFI32.DLL" Alias "Bematech_FI_VendeArticuloDepartamento" ( _
       ByVal codigo As String, _
       ByVal descripcion As String, _
       ByVal alicuota As String, _
       ByVal valorUnitario As String, _
       ByVal cantidad As String, _
       ByVal acrecimo As String, _
       ByVal descuento As String, _
       ByVal indiceDepartamento As String, _
       ByVal unidadMedida As String) As Int32
    Declare Function BematechFiExtenderDescripcionArticulo Lib "BemaFI32.DLL" Alias "Bematech_FI_ExtenderDescripcionArticulo" (ByVal descripcion As String) As Int32
    Declare Function BematechFiUsaUnidadMedida Lib "BemaFI32.DLL" Alias "Bematech_FI_UsaUnidadMedida" (ByVal unidadMedida As String) As Int32
    Declare Function BematechFiRectificaFormasPago Lib "BemaFI32.DLL" Alias "Bematech_FI_RectificaFormasPago" ( _
       ByVal formaOrigen As String, _
       ByVal formaDestino As String, _
       ByVal valor As String) As Int32
    ''' <summary>
    ''' BematechFiIniciaCierreCupon, the payment calls and BematechFiFinalizarCierreCupon are
    ''' separate entry points with no shared state in this module. Whatever sequence the printer
    ''' needs between them is kept only by the caller.
    ''' </summary>
    Declare Function BematechFiIniciaCierreCupon Lib "BemaFI32.DLL" Alias "Bematech_FI_IniciaCierreCupon" ( _
       ByVal acrecimoDescuento As String, _
       ByVal tipoAcrecimoDescuento As String, _
       ByVal valorAcrecimoDescuento As String) As Int32
    ''' <summary>
    ''' The IGTF variant takes just one string, valorIgtf, instead of the three discount and
    ''' surcharge strings of the plain variant.
    ''' </summary>
    Declare Function BematechFiIniciaCierreCuponIGTF Lib "BemaFI32.DLL" Alias "Bematech_FI_IniciaCierreCuponIGTF" ( _
ByVal valorIgtf As String) As Int32
    Declare Function BematechFiEfectuaFormaPago Lib "BemaFI32.DLL" Alias "Bematech_FI_EfectuaFormaPago" ( _
       ByVal formaPago As String, _
       ByVal valorFormaPago As String) As Int32
    Declare Function BematechFiEfectuaFormaPagoDescripcionForma Lib "BemaFI32.DLL" Alias "Bematech_FI_EfectuaFormaPagoDescripcionForma" ( _
       ByVal formaPago As String, _
       ByVal valorFormaPago As String, _
       ByVal descripcionFormaPago As String) As Int32
    Declare Function BematechFiFinalizarCierreCupon Lib "BemaFI32.DLL" Alias "Bematech_FI_FinalizarCierreCupon" (ByVal mensaje As String) As Int32
    Declare Function BematechFiLecturaX Lib "BemaFI32.DLL" Alias "Bematech_FI_LecturaX" () As Int32
    Declare Function BematechFiLecturaXSerial Lib "BemaFI32.DLL" Alias "Bematech_FI_LecturaXSerial" () As Int32
    ''' <summary>
    ''' Date and hour go as two independent ANSI strings, with no parsing or range check on this
    ''' side.
    ''' </summary>
    Declare Function BematechFiReduccionZ Lib "BemaFI32.DLL" Alias "Bematech_FI_ReduccionZ" ( _
       ByVal fecha As String, _
       ByVal hora As String) As Int32
    Declare Function BematechFiInformeGerencial Lib "BemaFI32.DLL" Alias "Bematech_FI_InformeGerencial" (ByVal texto As String) As Int32
    Declare Function BematechFiInformeGerencialTEF Lib "BemaFI32.DLL" Alias "Bematech_FI_InformeGerencialTEF" (ByVal texto As String) As Int32
    Declare Function BematechFiCierraInformeGerencial Lib "BemaFI32.DLL" Alias "Bematech_FI_CierraInformeGerencial" () As Int32

    ''' <summary>
    ''' Each of the four fiscal-memory readings takes a start and an end as strings. This module
    ''' does not check that the start comes before the end.
    ''' </summary>
    Declare Function BematechFiLecturaMemoriaFiscalFecha Lib "BemaFI32.DLL" Alias "Bematech_FI_LecturaMemoriaFiscalFecha" ( _
       ByVal fechaInicial As String, _
       ByVal fechaFinal As String) As Int32
    Declare Function BematechFiLecturaMemoriaFiscalReduccion Lib "BemaFI32.DLL" Alias "Bematech_FI_LecturaMemoriaFiscalReduccion" ( _
       ByVal reduccionInicial As String, _
       ByVal reduccionFinal As String) As Int32
    Declare Function BematechFiLecturaMemoriaFiscalSerialFecha Lib "BemaFI32.DLL" Alias "Bematech_FI_LecturaMemoriaFiscalSerialFecha" ( _
       ByVal fechaInicial As String, _
       ByVal fechaFinal As String) As Int32
    Declare Function BematechFiLecturaMemoriaFiscalSerialReduccion Lib "BemaFI32.DLL" Alias "Bematech_FI_LecturaMemoriaFiscalSerialReduccion" ( _
       ByVal reduccionInicial As String, _
       ByVal reduccionFinal As String) As Int32
    ''' <summary>
    ''' This call passes its flag by value, while BematechFiFlagsFiscales further down passes a
    ''' ByRef Int32, that is, the address of the caller's variable, so the library can write into
    ''' it. The two are not interchangeable.
    ''' </summary>
    Declare Function BematechFiFlagFiscalesIII Lib "BemaFI32.DLL" Alias "Bematech_FI_FlagFiscalesIII" (ByVal flag As Int32) As Int32

    Declare Function BematechFiInformeTransacciones Lib "BemaFI32.DLL" Alias "Bematech_FI_InformeTransacciones" ( _
       ByVal tipo As String, _
       ByVal datoInicial As String, _
       ByVal datoFinal As String, _
       ByVal usuario As String) As Int32
    Declare Function BematechFiRecebimientoNoFiscal Lib "BemaFI32.DLL" Alias "Bematech_FI_RecebimientoNoFiscal" ( _
       ByVal indiceTotalizador As String, _
       ByVal valor As String, _
       ByVal formaPago As String) As Int32
    Declare Function BematechFiAbreComprobanteNoFiscalVinculado Lib "BemaFI32.DLL" Alias "Bematech_FI_AbreComprobanteNoFiscalVinculado" ( _
       ByVal formaPago As String, _
       ByVal valor As String, _
       ByVal numeroCupon As String) As Int32
    Declare Function BematechFiUsaComprobanteNoFiscalVinculado Lib "BemaFI32.DLL" Alias "Bematech_FI_UsaComprobanteNoFiscalVinculado" (ByVal textoLibre As String) As Int32
    Declare Function BematechFiUsaComprobanteNoFiscalVinculadoTEF Lib "BemaFI32.DLL" Alias "Bematech_FI_UsaComprobanteNoFiscalVinculadoTEF" (ByVal textoLibre As String) As Int32
    Declare Function BematechFiCierraComprobanteNoFiscalVinculado Lib "BemaFI32.DLL" Alias "Bematech_FI_CierraComprobanteNoFiscalVinculado" () As Int32
    Declare Function BematechFiSangria Lib "BemaFI32.DLL" Alias "Bematech_FI_Sangria" (ByVal valor As String) As Int32
    Declare Function BematechFiProvision Lib "BemaFI32.DLL" Alias "Bematech_FI_Provision" ( _
       ByVal valor As String, _
       ByVal formaPago As String) As Int32
    Declare Function BematechFiAbreInformeGerencial Lib "BemaFI32.DLL" Alias "Bematech_FI_AbreInformeGerencial" (ByVal indiceInforme As String) As Int32
    ''' <summary>
    ''' These query calls take one ByVal String each. A VB Declare marshals a ByVal String so that
    ''' text the native side writes into the buffer is copied back into the variable. The native
    ''' side cannot grow that buffer, so callers pass a string that is already long enough, for
    ''' example one built with Space(n).
    ''' </summary>
    Declare Function BematechFiNumeroSerie Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroSerie" (ByVal numeroSerie As String) As Int32
    Declare Function BematechFiSubTotal Lib "BemaFI32.DLL" Alias "Bematech_FI_SubTotal" (ByVal subTotal As String) As Int32
    Declare Function BematechFiNumeroCupon Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroCupon" (ByVal numeroCupon As String) As Int32
    Declare Function BematechFiVersionFirmware Lib "BemaFI32.DLL" Alias "Bematech_FI_VersionFirmware" (ByVal version As String) As Int32
    Declare Function BematechFiCGCIE Lib "BemaFI32.DLL" Alias "Bematech_FI_CGC_IE" ( _
       ByVal cgc As String, _
       ByVal ie As String) As Int32
    Declare Function BematechFiGranTotal Lib "BemaFI32.DLL" Alias "Bematech_FI_GranTotal" (ByVal granTotal As String) As Int32
    Declare Function BematechFiCancelamientos Lib "BemaFI32.DLL" Alias "Bematech_FI_Cancelamientos" (ByVal valorCancelamientos As String) As Int32
    Declare Function BematechFiDescuentos Lib "BemaFI32.DLL" Alias "Bematech_FI_Descuentos" (ByVal valorDescuentos As String) As Int32
    Declare Function BematechFiNumeroOperacionesNoFiscales Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroOperacionesNoFiscales" (ByVal numeroOperaciones As String) As Int32
    Declare Function BematechFiNumeroCuponesAnulados Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroCuponesAnulados" (ByVal numeroCancelamientos As String) As Int32
    Declare Function BematechFiNumeroIntervenciones Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroIntervenciones" (ByVal numeroIntervenciones As String) As Int32
    Declare Function BematechFiNumeroReducciones Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroReducciones" (ByVal numeroReducciones As String) As Int32
    Declare Function BematechFiNumeroSustituicionesPropietario Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroSustituicionesPropietario" (ByVal numeroSustituciones As String) As Int32
    Declare Function BematechFiUltimoArticuloVendido Lib "BemaFI32.DLL" Alias "Bematech_FI_UltimoArticuloVendido" (ByVal articulo As String) As Int32
    Declare Function BematechFiClichePropietario Lib "BemaFI32.DLL" Alias "Bematech_FI_ClichePropietario" (ByVal cliche As String) As Int32
    Declare Function BematechFiNumeroCaja Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroCaja" (ByVal numeroCaja As String) As Int32
    Declare Function BematechFiNumeroTienda Lib "BemaFI32.DLL" Alias "Bematech_FI_NumeroTienda" (ByVal numeroTienda As String) As Int32
    Declare Function BematechFiSimboloMoneda Lib "BemaFI32.DLL" Alias "Bematech_FI_SimboloMoneda" (ByVal simbolo As String) As Int32
    Declare Function BematechFiMinutosPrendida Lib "BemaFI32.DLL" Alias "Bematech_FI_MinutosPrendida" (ByVal minutos As String) As Int32
    Declare Function BematechFiMinutosImprimiendo Lib "BemaFI32.DLL" Alias "Bematech_FI_MinutosImprimiendo" (ByVal minutos As String) As Int32
    Declare Function BematechFiVerificaModoOperacion Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaModoOperacion" (ByVal modo As String) As Int32
    Declare Function BematechFiVerificaEpromConectada Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaEpromConectada" (ByVal flag As String) As Int32
    ''' <summary>
    ''' If a literal or an expression is passed to this ByRef parameter, VB creates a temporary
    ''' variable, and the value the library writes into it is discarded.
    ''' </summary>
    Declare Function BematechFiFlagsFiscales Lib "BemaFI32.DLL" Alias "Bematech_FI_FlagsFiscales" (ByRef flag As Int32) As Int32
    Declare Function BematechFiValorPagoUltimoCupon Lib "BemaFI32.DLL" Alias "Bematech_FI_ValorPagoUltimoCupon" (ByVal valorPago As String) As Int32
    Declare Function BematechFiFechaHoraImpresora Lib "BemaFI32.DLL" Alias "Bematech_FI_FechaHoraImpresora" ( _
       ByVal fecha As String, _
       ByVal hora As String) As Int32

    Declare Function BematechFiContadoresTotalizadoresNoFiscales Lib "BemaFI32.DLL" Alias "Bematech_FI_ContadoresTotalizadoresNoFiscales" (ByVal contadores As String) As Int32
    Declare Function BematechFiVerificaTotalizadoresNoFiscales Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaTotalizadoresNoFiscales" (ByVal totalizadores As String) As Int32
    Declare Function BematechFiFechaHoraReducion Lib "BemaFI32.DLL" Alias "Bematech_FI_FechaHoraReducion" ( _
       ByVal fecha As String, _
       ByVal hora As String) As Int32
    Declare Function BematechFiFechaMovimiento Lib "BemaFI32.DLL" Alias "Bematech_FI_FechaMovimiento" (ByVal fecha As String) As Int32
    Declare Function BematechFiVerificaTruncamiento Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaTruncamiento" (ByVal flag As String) As Int32
    Declare Function BematechFiAgregado Lib "BemaFI32.DLL" Alias "Bematech_FI_Agregado" (ByVal valorAgregado As String) As Int32
    Declare Function BematechFiContadorBilletePasaje Lib "BemaFI32.DLL" Alias "Bematech_FI_ContadorBilletePasaje" (ByVal contadorPasaje As String) As Int32
    Declare Function BematechFiVerificaAlicuotasIss Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaAlicuotasIss" (ByVal alicuotasIss As String) As Int32
    Declare Function BematechFiVerificaFormasPago Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaFormasPago" (ByVal formasPago As String) As Int32
    Declare Function BematechFiVerificaRecebimientoNoFiscal Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaRecebimientoNoFiscal" (ByVal recebimientos As String) As Int32
    Declare Function BematechFiVerificaDepartamentos Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaDepartamentos" (ByVal departamentos As String) As Int32
    ''' <summary>
    ''' tipoImpresora is ByRef String, unlike the ByVal String buffers around it, so it is marshaled
    ''' differently and the variable may be replaced after the call. Changing ByRef to ByVal or the
    ''' reverse changes what the native side receives.
    ''' </summary>
    Declare Function BematechFiVerificaTipoImpresora Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaTipoImpresora" (ByRef tipoImpresora As String) As Int32
    Declare Function BematechFiVerificaTotalizadoresParciales Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaTotalizadoresParciales" (ByVal totalizadores As String) As Int32
    Declare Function BematechFiRetornoAliquotas Lib "BemaFI32.DLL" Alias "Bematech_FI_RetornoAliquotas" (ByVal alicuotas As String) As Int32
    Declare Function BematechFiDatosUltimaReduccion Lib "BemaFI32.DLL" Alias "Bematech_FI_DatosUltimaReduccion" (ByVal datosReduccion As String) As Int32
    Declare Function BematechFiVendaBruta Lib "BemaFI32.DLL" Alias "Bematech_FI_VendaBruta" (ByVal valor As String) As Int32
    Declare Function BematechFiMapaResumo Lib "BemaFI32.DLL" Alias "Bematech_FI_MapaResumo" () As Int32
    ''' <summary>
    ''' lineas is a ByRef String, like tipoImpresora above, and differs from the ByVal buffers used
    ''' by most query calls.
    ''' </summary>
    Declare Function BematechFiMonitoramentoPapel Lib "BemaFI32.DLL" Alias "Bematech_FI_MonitoramentoPapel" (ByRef lineas As String) As Int32

    ''' <summary>
    ''' formaPago picks the payment method and valor is the second string argument. Both positions
    ''' must stay in this order.
    ''' </summary>
    Declare Function BematechFiValorFormaPago Lib "BemaFI32.DLL" Alias "Bematech_FI_ValorFormaPago" ( _
       ByVal formaPago As String, _
       ByVal valor As String) As Int32
    Declare Function BematechFiValorTotalizadorNoFiscal Lib "BemaFI32.DLL" Alias "Bematech_FI_ValorTotalizadorNoFiscal" ( _
       ByVal totalizador As String, _
       ByVal valor As String) As Int32
    Declare Function BematechFiModeloImpressora Lib "BemaFI32.DLL" Alias "Bematech_FI_ModeloImpressora" (ByVal modelo As String) As Int32
    Declare Function BematechFiClavePublica Lib "BemaFI32.DLL" Alias "Bematech_FI_ClavePublica" (ByVal clavePublica As String) As Int32
    Declare Function BematechFiContadorSecuencial Lib "BemaFI32.DLL" Alias "Bematech_FI_ContadorSecuencial" (ByVal secuencial As String) As Int32
    Declare Function BematechFiVentaBrutaDiaria Lib "BemaFI32.DLL" Alias "Bematech_FI_VentaBrutaDiaria" (ByVal valor As String) As Int32
    Declare Function BematechFiBaudrateProgramado Lib "BemaFI32.DLL" Alias "Bematech_FI_BaudrateProgramado" (ByVal baudrate As String) As Int32
    Declare Function BematechFiFlagActivacionAlineamientoIzquierda Lib "BemaFI32.DLL" Alias "Bematech_FI_FlagActivacionAlineamientoIzquierda" (ByVal flag As String) As Int32
    ''' <summary>
    ''' Unlike most Flag calls above, which take a String, this one takes its flag by value as
    ''' Int32.
    ''' </summary>
    Declare Function BematechFiFlagSensores Lib "BemaFI32.DLL" Alias "Bematech_FI_FlagSensores" (ByVal flag As Int32) As Int32
    Declare Function BematechFiImprimeClavePublica Lib "BemaFI32.DLL" Alias "Bematech_FI_ImprimeClavePublica" () As Int32
    Declare Function BematechFiAutenticacion Lib "BemaFI32.DLL" Alias "Bematech_FI_Autenticacion" () As Int32
    Declare Function BematechFiProgramaCaracterAutenticacion Lib "BemaFI32.DLL" Alias "Bematech_FI_ProgramaCaracterAutenticacion" (ByVal caracteres As String) As Int32

    'FUNCIONES ESPECIFICAS PARA GAVETA DE EFECTIVO
    Declare Function BematechFiAccionaGaveta Lib "BemaFI32.DLL" Alias "Bematech_FI_AccionaGaveta" () As Int32
    ''' <summary>
    ''' A caller can pass StatusCode here directly so the drawer state lands in the shared field.
    ''' The Int32 result is returned separately from that value.
    ''' </summary>
    Declare Function BematechFiVerificaEstadoGaveta Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaEstadoGaveta" (ByRef estadoGaveta As Int32) As Int32

    'FUNCIONES ESPECIFICAS PARA IMPRESION SERIAL
    Declare Function BematechFiResetaImpresora Lib "BemaFI32.DLL" Alias "Bematech_FI_ResetaImpresora" () As Int32
    ''' <summary>
    ''' Opening and closing the serial port take no arguments, so any port settings come from
    ''' outside these declarations.
    ''' </summary>
    Declare Function BematechFiAbrePuertaSerial Lib "BemaFI32.DLL" Alias "Bematech_FI_AbrePuertaSerial" () As Int32
    ''' <summary>
    ''' All three outputs are ByRef Int32. With Dim ack, st1, st2 As Int32 initialized to 0, after
    ''' the call each variable holds whatever the library wrote, apart from the function's own Int32
    ''' result. BematechFiRetornoImpresora below has the same signature.
    ''' </summary>
    Declare Function BematechFiVerificaEstadoImpresora Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaEstadoImpresora" (ByRef ack As Int32, ByRef st1 As Int32, ByRef st2 As Int32) As Int32
    Declare Function BematechFiRetornoImpresora Lib "BemaFI32.DLL" Alias "Bematech_FI_RetornoImpresora" (ByRef ack As Int32, ByRef st1 As Int32, ByRef st2 As Int32) As Int32
    Declare Function BematechFiCierraPuertaSerial Lib "BemaFI32.DLL" Alias "Bematech_FI_CierraPuertaSerial" () As Int32
    Declare Function BematechFiVerificaImpresoraPrendida Lib "BemaFI32.DLL" Alias "Bematech_FI_VerificaImpresoraPrendida" () As Int32

    Declare Function BematechFiImprimeConfiguracionesImpresora Lib "BemaFI32.DLL" Alias "Bematech_FI_ImprimeConfiguracionesImpresora" () As Int32
    Declare Function BematechFiImprimeDepartamentos Lib "BemaFI32.DLL" Alias "Bematech_FI_ImprimeDepartamentos" () As Int32
    ''' <summary>
    ''' valor and formaPago are passed in this order, which is the reverse of
    ''' BematechFiRecebimientoNoFiscal, where the payment method comes last after the index and
    ''' value.
    ''' </summary>
    Declare Function BematechFiAperturaDelDia Lib "BemaFI32.DLL" Alias "Bematech_FI_AperturaDelDia" (ByVal valor As String, ByVal formaPago As String) As Int32
    Declare Function BematechFiCierreDelDia Lib "BemaFI32.DLL" Alias "Bematech_FI_CierreDelDia" () As Int32
    ''' <summary>
    ''' Ten positional arguments mix Strings with Int32s in positions 3, 4, 9 and 10. Passing, for
    ''' example, cantidad before cantidadParcelas still compiles, because both are Int32, but it
    ''' sends the values swapped.
    ''' </summary>
    Declare Function BematechFiImpresionCarne Lib "BemaFI32.DLL" Alias "Bematech_FI_ImpresionCarne" (ByVal titulo As String, ByVal datos As String, ByVal cantidadParcelas As Int32, ByVal cantidad As Int32, ByVal textoLibre As String, ByVal nombre As String, ByVal rif As String, ByVal direccion As String, ByVal separaCupones As Int32, ByVal cuponAdicional As Int32) As Int32
    ''' <summary>
    ''' modelo is the only Int32 among five arguments; peso, precioKilo and total are all passed as
    ''' strings.
    ''' </summary>
    Declare Function BematechFiInfoBalanza Lib "BemaFI32.DLL" Alias "Bematech_FI_InfoBalanza" (ByVal puerto As String, ByVal modelo As Int32, ByVal peso As String, ByVal precioKilo As String, ByVal total As String) As Int32

    Declare Function BematechFiVersionDll Lib "BemaFI32.DLL" Alias "Bematech_FI_VersionDll" (ByVal version As String) As Int32
    ''' <summary>
    ''' retorno is a ByVal String buffer that the library can fill, as with the query calls above,
    ''' and it must be allocated long enough beforehand.
    ''' </summary>
    Declare Function BematechFiLeerArchivoRetorno Lib "BemaFI32.DLL" Alias "Bematech_FI_LeerArchivoRetorno" (ByVal retorno As String) As Int32

    ''' <summary>
    ''' The Win32 call copies the value of clave under seccion in archivo into resultado, writing at
    ''' most tamano - 1 characters plus a terminating null. It returns the count copied and falls
    ''' back to valorPredeterminado when the key is absent. With resultado = Space(255) and tamano
    ''' 255, a return of 12 means Left(resultado, 12) is the value.
    ''' </summary>
    Declare Function GetPrivateProfileStringA Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal seccion As String, ByVal clave As String, ByVal valorPredeterminado As String, ByVal resultado As String, ByVal tamano As Int32, ByVal archivo As String) As Int32
    ''' <summary>
    ''' On success the return is the path length without the null. If tamano is too small, the
    ''' return is the required size including the null, and it is 0 on failure. For example, with a
    ''' buffer of Space(260) and a return of 19, Left(directorio, 19) is the path.
    ''' </summary>
    Declare Function GetSystemDirectoryA Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal directorio As String, ByVal tamano As Int32) As Int32

    ''' <summary>
    ''' archivo and the other arguments are ANSI strings, so a path containing characters outside
    ''' the system code page reaches the library altered.
    ''' </summary>
    Declare Function BematechFiDownloadMFD Lib "BemaFI32.DLL" Alias "Bematech_FI_DownloadMFD" (ByVal archivo As String, ByVal tipoDescarga As String, ByVal datoInicial As String, ByVal datoFinal As String, ByVal usuario As String) As Int32
    ''' <summary>
    ''' This call takes both an origin and a destination path plus the same tipoDescarga,
    ''' datoInicial, datoFinal and usuario strings as BematechFiDownloadMFD, in the same relative
    ''' order.
    ''' </summary>
    Declare Function BematechFiFormatoDadosMFD Lib "BemaFI32.DLL" Alias "Bematech_FI_FormatoDadosMFD" (ByVal archivoOrigen As String, ByVal archivoDestino As String, ByVal formato As String, ByVal tipoDescarga As String, ByVal datoInicial As String, ByVal datoFinal As String, ByVal usuario As String) As Int32

    ''' <summary>
    ''' inicio and fin are passed as text with no check that they form a valid range.
    ''' </summary>
    Declare Function BematechFiLibroDeVentasTxtTotal Lib "BemaFI32.DLL" Alias "Bematech_FI_LibroDeVentasTxtTotal" (ByVal inicio As String, ByVal fin As String) As Int32
End Module
End Namespace
