' My.Resources of 009_MiveZa: the strongly typed accessors of the project's resx files (My/Resources.resx,
' My/Fuentes.resx, My/APITAPP.resx, My/ADSAPSQL.resx, My/Auxiliares.resx), one property per name the code reads.
' Images are blank placeholders. A name whose text is not in the resx yet returns Nothing.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MiveZa.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property alNumTransa As String
            Get
                Return ResourceManager.GetString("alNumTransa", Culture)
            End Get
        End Property

        Friend ReadOnly Property arCompararTrans As String
            Get
                Return ResourceManager.GetString("arCompararTrans", Culture)
            End Get
        End Property

        Friend ReadOnly Property C1 As String
            Get
                Return ResourceManager.GetString("C1", Culture)
            End Get
        End Property

        Friend ReadOnly Property C2 As String
            Get
                Return ResourceManager.GetString("C2", Culture)
            End Get
        End Property

        Friend ReadOnly Property C3 As String
            Get
                Return ResourceManager.GetString("C3", Culture)
            End Get
        End Property

        Friend ReadOnly Property C4 As String
            Get
                Return ResourceManager.GetString("C4", Culture)
            End Get
        End Property

        Friend ReadOnly Property C5 As String
            Get
                Return ResourceManager.GetString("C5", Culture)
            End Get
        End Property

        Friend ReadOnly Property C6 As String
            Get
                Return ResourceManager.GetString("C6", Culture)
            End Get
        End Property

        Friend ReadOnly Property C7 As String
            Get
                Return ResourceManager.GetString("C7", Culture)
            End Get
        End Property

        Friend ReadOnly Property C8 As String
            Get
                Return ResourceManager.GetString("C8", Culture)
            End Get
        End Property

        Friend ReadOnly Property cerosValue As String
            Get
                Return ResourceManager.GetString("cerosValue", Culture)
            End Get
        End Property

        Friend ReadOnly Property cIGTFCodigo As String
            Get
                Return ResourceManager.GetString("cIGTFCodigo", Culture)
            End Get
        End Property

        Friend ReadOnly Property cIncuidos As String
            Get
                Return ResourceManager.GetString("cIncuidos", Culture)
            End Get
        End Property

        Friend ReadOnly Property cIncuidosCambio As String
            Get
                Return ResourceManager.GetString("cIncuidosCambio", Culture)
            End Get
        End Property

        Friend ReadOnly Property cIncuidosChequeMoneda As String
            Get
                Return ResourceManager.GetString("cIncuidosChequeMoneda", Culture)
            End Get
        End Property

        Friend ReadOnly Property cIncuidosCredito As String
            Get
                Return ResourceManager.GetString("cIncuidosCredito", Culture)
            End Get
        End Property

        Friend ReadOnly Property cNomComp As String
            Get
                Return ResourceManager.GetString("cNomComp", Culture)
            End Get
        End Property

        Friend ReadOnly Property CodSucursal As String
            Get
                Return ResourceManager.GetString("CodSucursal", Culture)
            End Get
        End Property

        Friend ReadOnly Property ConexODBC_SAGE50 As String
            Get
                Return ResourceManager.GetString("ConexODBC_SAGE50", Culture)
            End Get
        End Property

        Friend ReadOnly Property ConexODBC_SAGE50_Dinamico As String
            Get
                Return ResourceManager.GetString("ConexODBC_SAGE50_Dinamico", Culture)
            End Get
        End Property

        Friend ReadOnly Property DevData As String
            Get
                Return ResourceManager.GetString("DevData", Culture)
            End Get
        End Property

        Friend ReadOnly Property empNotas1 As String
            Get
                Return ResourceManager.GetString("empNotas1", Culture)
            End Get
        End Property

        Friend ReadOnly Property err302 As String
            Get
                Return ResourceManager.GetString("err302", Culture)
            End Get
        End Property

        Friend ReadOnly Property err303 As String
            Get
                Return ResourceManager.GetString("err303", Culture)
            End Get
        End Property

        Friend ReadOnly Property fechaNotaEnt As String
            Get
                Return ResourceManager.GetString("fechaNotaEnt", Culture)
            End Get
        End Property

        Friend ReadOnly Property fechaNotaEntaceptada As String
            Get
                Return ResourceManager.GetString("fechaNotaEntaceptada", Culture)
            End Get
        End Property

        Friend ReadOnly Property fGuid As String
            Get
                Return ResourceManager.GetString("fGuid", Culture)
            End Get
        End Property

        Friend ReadOnly Property fieldSage As String
            Get
                Return ResourceManager.GetString("fieldSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroEntero As String
            Get
                Return ResourceManager.GetString("filtroEntero", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroFechaSage As String
            Get
                Return ResourceManager.GetString("filtroFechaSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroJournalExSage As String
            Get
                Return ResourceManager.GetString("filtroJournalExSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroJournalSage As String
            Get
                Return ResourceManager.GetString("filtroJournalSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroLista As String
            Get
                Return ResourceManager.GetString("filtroLista", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroNumeroSage As String
            Get
                Return ResourceManager.GetString("filtroNumeroSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroPostOrderSage As String
            Get
                Return ResourceManager.GetString("filtroPostOrderSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroSeparador As String
            Get
                Return ResourceManager.GetString("filtroSeparador", Culture)
            End Get
        End Property

        Friend ReadOnly Property filtroString As String
            Get
                Return ResourceManager.GetString("filtroString", Culture)
            End Get
        End Property

        Friend ReadOnly Property getAddress As String
            Get
                Return ResourceManager.GetString("getAddress", Culture)
            End Get
        End Property

        Friend ReadOnly Property getCliente As String
            Get
                Return ResourceManager.GetString("getCliente", Culture)
            End Get
        End Property

        Friend ReadOnly Property getClientes As String
            Get
                Return ResourceManager.GetString("getClientes", Culture)
            End Get
        End Property

        Friend ReadOnly Property getCompany As String
            Get
                Return ResourceManager.GetString("getCompany", Culture)
            End Get
        End Property

        Friend ReadOnly Property getDetalles As String
            Get
                Return ResourceManager.GetString("getDetalles", Culture)
            End Get
        End Property

        Friend ReadOnly Property getEmployee As String
            Get
                Return ResourceManager.GetString("getEmployee", Culture)
            End Get
        End Property

        Friend ReadOnly Property getEncabezados As String
            Get
                Return ResourceManager.GetString("getEncabezados", Culture)
            End Get
        End Property

        Friend ReadOnly Property getGarnoVio_SAGE50Audit As String
            Get
                Return ResourceManager.GetString("getGarnoVio_SAGE50Audit", Culture)
            End Get
        End Property

        Friend ReadOnly Property getImpuesto As String
            Get
                Return ResourceManager.GetString("getImpuesto", Culture)
            End Get
        End Property

        Friend ReadOnly Property getItems As String
            Get
                Return ResourceManager.GetString("getItems", Culture)
            End Get
        End Property

        Friend ReadOnly Property getJobs As String
            Get
                Return ResourceManager.GetString("getJobs", Culture)
            End Get
        End Property

        Friend ReadOnly Property getPagos As String
            Get
                Return ResourceManager.GetString("getPagos", Culture)
            End Get
        End Property

        Friend ReadOnly Property getTransacciones As String
            Get
                Return ResourceManager.GetString("getTransacciones", Culture)
            End Get
        End Property

        Friend ReadOnly Property getTransaccionesFecha As String
            Get
                Return ResourceManager.GetString("getTransaccionesFecha", Culture)
            End Get
        End Property

        Friend ReadOnly Property getUnidades As String
            Get
                Return ResourceManager.GetString("getUnidades", Culture)
            End Get
        End Property

        Friend ReadOnly Property GroupHeader As String
            Get
                Return ResourceManager.GetString("GroupHeader", Culture)
            End Get
        End Property

        Friend ReadOnly Property GTIN As String
            Get
                Return ResourceManager.GetString("GTIN", Culture)
            End Get
        End Property

        Friend ReadOnly Property Icon As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon", Culture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property itemBlancoSAGE As String
            Get
                Return ResourceManager.GetString("itemBlancoSAGE", Culture)
            End Get
        End Property

        Friend ReadOnly Property JournalEx As String
            Get
                Return ResourceManager.GetString("JournalEx", Culture)
            End Get
        End Property

        Friend ReadOnly Property LFacturaOld As String
            Get
                Return ResourceManager.GetString("LFacturaOld", Culture)
            End Get
        End Property

        Friend ReadOnly Property LogEncabezado As String
            Get
                Return ResourceManager.GetString("LogEncabezado", Culture)
            End Get
        End Property

        Friend ReadOnly Property LogEncabezadoConsultaODBC As String
            Get
                Return ResourceManager.GetString("LogEncabezadoConsultaODBC", Culture)
            End Get
        End Property

        Friend ReadOnly Property LogEncabezadoDebug As String
            Get
                Return ResourceManager.GetString("LogEncabezadoDebug", Culture)
            End Get
        End Property

        Friend ReadOnly Property munNunez As String
            Get
                Return ResourceManager.GetString("munNunez", Culture)
            End Get
        End Property

        Friend ReadOnly Property namEstaLara As String
            Get
                Return ResourceManager.GetString("namEstaLara", Culture)
            End Get
        End Property

        Friend ReadOnly Property NotaEntrega As String
            Get
                Return ResourceManager.GetString("NotaEntrega", Culture)
            End Get
        End Property

        Friend ReadOnly Property NotCreValue As String
            Get
                Return ResourceManager.GetString("NotCreValue", Culture)
            End Get
        End Property

        Friend ReadOnly Property NotEntValue As String
            Get
                Return ResourceManager.GetString("NotEntValue", Culture)
            End Get
        End Property

        Friend ReadOnly Property NoValido As String
            Get
                Return ResourceManager.GetString("NoValido", Culture)
            End Get
        End Property

        Friend ReadOnly Property NoValido06 As String
            Get
                Return ResourceManager.GetString("NoValido06", Culture)
            End Get
        End Property

        Friend ReadOnly Property nueveValue As String
            Get
                Return ResourceManager.GetString("nueveValue", Culture)
            End Get
        End Property

        Friend ReadOnly Property PrefijoSage As String
            Get
                Return ResourceManager.GetString("PrefijoSage", Culture)
            End Get
        End Property

        Friend ReadOnly Property Prefix9ero As String
            Get
                Return ResourceManager.GetString("Prefix9ero", Culture)
            End Get
        End Property

        Friend ReadOnly Property PresupuestoSAGE As String
            Get
                Return ResourceManager.GetString("PresupuestoSAGE", Culture)
            End Get
        End Property

        Friend ReadOnly Property putGarnoVio_SAGE50Audit As String
            Get
                Return ResourceManager.GetString("putGarnoVio_SAGE50Audit", Culture)
            End Get
        End Property

        Friend ReadOnly Property putTransaccionSinitems As String
            Get
                Return ResourceManager.GetString("putTransaccionSinitems", Culture)
            End Get
        End Property

        Friend ReadOnly Property putTransacLlenarNumeroD As String
            Get
                Return ResourceManager.GetString("putTransacLlenarNumeroD", Culture)
            End Get
        End Property

        Friend ReadOnly Property regexEsNumeroMatch As String
            Get
                Return ResourceManager.GetString("regexEsNumeroMatch", Culture)
            End Get
        End Property

        Friend ReadOnly Property regexFormatoMatch As String
            Get
                Return ResourceManager.GetString("regexFormatoMatch", Culture)
            End Get
        End Property

        Friend ReadOnly Property regOBje As String
            Get
                Return ResourceManager.GetString("regOBje", Culture)
            End Get
        End Property

        Friend ReadOnly Property Rollos As String
            Get
                Return ResourceManager.GetString("Rollos", Culture)
            End Get
        End Property

        Friend ReadOnly Property Ruta_Manual As String
            Get
                Return ResourceManager.GetString("Ruta_Manual", Culture)
            End Get
        End Property

        Friend ReadOnly Property sCodIva10 As String
            Get
                Return ResourceManager.GetString("sCodIva10", Culture)
            End Get
        End Property

        Friend ReadOnly Property sCodIva16 As String
            Get
                Return ResourceManager.GetString("sCodIva16", Culture)
            End Get
        End Property

        Friend ReadOnly Property siValue As String
            Get
                Return ResourceManager.GetString("siValue", Culture)
            End Get
        End Property

        Friend ReadOnly Property Slip As String
            Get
                Return ResourceManager.GetString("Slip", Culture)
            End Get
        End Property

        Friend ReadOnly Property Som_Papel As String
            Get
                Return ResourceManager.GetString("Som_Papel", Culture)
            End Get
        End Property

        Friend ReadOnly Property sPathFechaSAGE As String
            Get
                Return ResourceManager.GetString("sPathFechaSAGE", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTaxsIva As String
            Get
                Return ResourceManager.GetString("sTaxsIva", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTipoFacFch As String
            Get
                Return ResourceManager.GetString("sTipoFacFch", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTipoFacNum As String
            Get
                Return ResourceManager.GetString("sTipoFacNum", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTipoNotCre As String
            Get
                Return ResourceManager.GetString("sTipoNotCre", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTipoNotEnt As String
            Get
                Return ResourceManager.GetString("sTipoNotEnt", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTipoONumero As String
            Get
                Return ResourceManager.GetString("sTipoONumero", Culture)
            End Get
        End Property

        Friend ReadOnly Property sTipoOtrFac As String
            Get
                Return ResourceManager.GetString("sTipoOtrFac", Culture)
            End Get
        End Property

        Friend ReadOnly Property TipoDevolucion As String
            Get
                Return ResourceManager.GetString("TipoDevolucion", Culture)
            End Get
        End Property

        Friend ReadOnly Property TituloMensaje As String
            Get
                Return ResourceManager.GetString("TituloMensaje", Culture)
            End Get
        End Property

        Friend ReadOnly Property VE_E As String
            Get
                Return ResourceManager.GetString("VE_E", Culture)
            End Get
        End Property

        Friend ReadOnly Property VE_G As String
            Get
                Return ResourceManager.GetString("VE_G", Culture)
            End Get
        End Property

        Friend ReadOnly Property VE_J As String
            Get
                Return ResourceManager.GetString("VE_J", Culture)
            End Get
        End Property

        Friend ReadOnly Property VE_P As String
            Get
                Return ResourceManager.GetString("VE_P", Culture)
            End Get
        End Property

        Friend ReadOnly Property VE_V As String
            Get
                Return ResourceManager.GetString("VE_V", Culture)
            End Get
        End Property

        Friend ReadOnly Property white As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("white", Culture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Zero As String
            Get
                Return ResourceManager.GetString("Zero", Culture)
            End Get
        End Property
    End Module

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module ADSAPSQL
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MiveZa.ADSAPSQL", GetType(ADSAPSQL).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property declareClienteVarListarCliente As String
            Get
                Return ResourceManager.GetString("declareClienteVarListarCliente", Culture)
            End Get
        End Property

        Friend ReadOnly Property declareDetallesVarListarDetalleTransaccion As String
            Get
                Return ResourceManager.GetString("declareDetallesVarListarDetalleTransaccion", Culture)
            End Get
        End Property

        Friend ReadOnly Property declareLisFacVarListarEncabezadoTransaccion As String
            Get
                Return ResourceManager.GetString("declareLisFacVarListarEncabezadoTransaccion", Culture)
            End Get
        End Property

        Friend ReadOnly Property declarePagosVarListarPagos As String
            Get
                Return ResourceManager.GetString("declarePagosVarListarPagos", Culture)
            End Get
        End Property

        Friend ReadOnly Property formatNroFactC As String
            Get
                Return ResourceManager.GetString("formatNroFactC", Culture)
            End Get
        End Property

        Friend ReadOnly Property formatNroUnicoC As String
            Get
                Return ResourceManager.GetString("formatNroUnicoC", Culture)
            End Get
        End Property

        Friend ReadOnly Property formatoNroUnicoD As String
            Get
                Return ResourceManager.GetString("formatoNroUnicoD", Culture)
            End Get
        End Property

        Friend ReadOnly Property formatoSinFecha As String
            Get
                Return ResourceManager.GetString("formatoSinFecha", Culture)
            End Get
        End Property

        Friend ReadOnly Property updateRespuestas As String
            Get
                Return ResourceManager.GetString("updateRespuestas", Culture)
            End Get
        End Property
    End Module

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module APITAPP
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MiveZa.APITAPP", GetType(APITAPP).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property defaultString As String
            Get
                Return ResourceManager.GetString("defaultString", Culture)
            End Get
        End Property

        Friend ReadOnly Property HeaderAccept As String
            Get
                Return ResourceManager.GetString("HeaderAccept", Culture)
            End Get
        End Property

        Friend ReadOnly Property HeaderContent As String
            Get
                Return ResourceManager.GetString("HeaderContent", Culture)
            End Get
        End Property

        Friend ReadOnly Property HeaderKey1 As String
            Get
                Return ResourceManager.GetString("HeaderKey1", Culture)
            End Get
        End Property

        Friend ReadOnly Property HeaderKey2 As String
            Get
                Return ResourceManager.GetString("HeaderKey2", Culture)
            End Get
        End Property

        Friend ReadOnly Property HeaderKey3 As String
            Get
                Return ResourceManager.GetString("HeaderKey3", Culture)
            End Get
        End Property

        Friend ReadOnly Property httpOK As String
            Get
                Return ResourceManager.GetString("httpOK", Culture)
            End Get
        End Property

        Friend ReadOnly Property quotes As String
            Get
                Return ResourceManager.GetString("quotes", Culture)
            End Get
        End Property

        Friend ReadOnly Property tokenError As String
            Get
                Return ResourceManager.GetString("tokenError", Culture)
            End Get
        End Property

        Friend ReadOnly Property tokenEx As String
            Get
                Return ResourceManager.GetString("tokenEx", Culture)
            End Get
        End Property

        Friend ReadOnly Property uriBase As String
            Get
                Return ResourceManager.GetString("uriBase", Culture)
            End Get
        End Property
    End Module

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Auxiliares
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MiveZa.Auxiliares", GetType(Auxiliares).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ADAPTER_TAX As String
            Get
                Return ResourceManager.GetString("ADAPTER_TAX", Culture)
            End Get
        End Property

        Friend ReadOnly Property archVMAX As String
            Get
                Return ResourceManager.GetString("archVMAX", Culture)
            End Get
        End Property

        Friend ReadOnly Property codEstablecimiento As String
            Get
                Return ResourceManager.GetString("codEstablecimiento", Culture)
            End Get
        End Property

        Friend ReadOnly Property codTransC As String
            Get
                Return ResourceManager.GetString("codTransC", Culture)
            End Get
        End Property

        Friend ReadOnly Property codTransL As String
            Get
                Return ResourceManager.GetString("codTransL", Culture)
            End Get
        End Property

        Friend ReadOnly Property codTransS As String
            Get
                Return ResourceManager.GetString("codTransS", Culture)
            End Get
        End Property

        Friend ReadOnly Property DACABE As String
            Get
                Return ResourceManager.GetString("DACABE", Culture)
            End Get
        End Property

        Friend ReadOnly Property defCodSucu As String
            Get
                Return ResourceManager.GetString("defCodSucu", Culture)
            End Get
        End Property

        Friend ReadOnly Property Direccion As String
            Get
                Return ResourceManager.GetString("Direccion", Culture)
            End Get
        End Property

        Friend ReadOnly Property DVCABE As String
            Get
                Return ResourceManager.GetString("DVCABE", Culture)
            End Get
        End Property

        Friend ReadOnly Property esperaOK As String
            Get
                Return ResourceManager.GetString("esperaOK", Culture)
            End Get
        End Property

        Friend ReadOnly Property logConsulta As String
            Get
                Return ResourceManager.GetString("logConsulta", Culture)
            End Get
        End Property

        Friend ReadOnly Property logDetalles As String
            Get
                Return ResourceManager.GetString("logDetalles", Culture)
            End Get
        End Property

        Friend ReadOnly Property logEncabezados As String
            Get
                Return ResourceManager.GetString("logEncabezados", Culture)
            End Get
        End Property

        Friend ReadOnly Property logObtenerDato As String
            Get
                Return ResourceManager.GetString("logObtenerDato", Culture)
            End Get
        End Property

        Friend ReadOnly Property logPagos As String
            Get
                Return ResourceManager.GetString("logPagos", Culture)
            End Get
        End Property

        Friend ReadOnly Property noConsultaSincroEncabezados As String
            Get
                Return ResourceManager.GetString("noConsultaSincroEncabezados", Culture)
            End Get
        End Property

        Friend ReadOnly Property notaEntregaDev As String
            Get
                Return ResourceManager.GetString("notaEntregaDev", Culture)
            End Get
        End Property

        Friend ReadOnly Property RESP_DOC As String
            Get
                Return ResourceManager.GetString("RESP_DOC", Culture)
            End Get
        End Property

        Friend ReadOnly Property RESP_ERROR As String
            Get
                Return ResourceManager.GetString("RESP_ERROR", Culture)
            End Get
        End Property

        Friend ReadOnly Property tituloConsultaSincro As String
            Get
                Return ResourceManager.GetString("tituloConsultaSincro", Culture)
            End Get
        End Property
    End Module

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Fuentes
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MiveZa.Fuentes", GetType(Fuentes).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property FontNameSpacial As String
            Get
                Return ResourceManager.GetString("FontNameSpacial", Culture)
            End Get
        End Property
    End Module
End Namespace
