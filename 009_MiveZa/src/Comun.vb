' Turns a parsed header (cEncabezado) and its detail lines into a cTransERP transaction, and
' offers two helpers around such transactions. EncabezadoToTrans maps the header's type code to a
' fiscal type and a client class, then copies the header fields. It builds one item per detail and
' one tax row per taxed detail, then attaches a client filled from a fiscal catalog lookup.
' oTrans2ErrorIF projects transactions into rows sorted by issue date, and getDatosFiscales turns
' a RUC verification response into a cClient.
Imports CydeTra
Imports PellaRa
Imports TalteRex.Extensiones


Public Class Comun

    Public Shared Function EncabezadoToTrans(oEnc As cEncabezado, sArchivo As String) As cTransERP
        Dim [oF] As New cTransERP
        Dim sFiscalType As String = "30950"
        ' PadLeft only lengthens, so "123" becomes "0000000123" and a number of ten or more
        ' characters is kept unchanged.
        Dim sNumero As String = oEnc.Numero.PadLeft(10, "0")
        Dim sClase As String = ""
        ' For the types "8967" and "110597", only the client class changes and the fiscal type
        ' keeps its initial "30950". Any unlisted type gets "30950" and an empty class.
        Select Case oEnc.Tipo
            Case "30956"
                sFiscalType = "30953"
            Case "110594"
                sFiscalType = "30956"
            Case "8967"
                sClase = "8967"
            Case "110597"
                sClase = "8964"
            Case Else
                sFiscalType = "30950"
                sClase = ""
        End Select

        ' Only the first ten pieces reach Notas1 to Notas10, so any text past the tenth piece is
        ' not copied.
        Dim lNotas As List(Of String) = oEnc.Notas.SplitXChar(60).ToList()

        With [oF]
            .CodSucu = "001"
            .TipoFac = sFiscalType
            .OTipo = oEnc.Tipo
            .NumeroD = sNumero
            .ONumero = sArchivo
            .FechaE = oEnc.Fecha
            .FechaV = oEnc.Vence
            .CodClie = "01"
            .Descrip = oEnc.DescripCli
            .ID3 = oEnc.IDCli
            .Descuentos = oEnc.Descuentos
            .Fletes = 0
            .CodEsta = "001"
            .OrdenC = oEnc.OrdenC
            .Notas1 = lNotas.lGetValue(0)
            .Notas2 = lNotas.lGetValue(1)
            .Notas3 = lNotas.lGetValue(2)
            .Notas4 = lNotas.lGetValue(3)
            .Notas5 = lNotas.lGetValue(4)
            .Notas6 = lNotas.lGetValue(5)
            .Notas7 = lNotas.lGetValue(6)
            .Notas8 = lNotas.lGetValue(7)
            .Notas9 = lNotas.lGetValue(8)
            .Notas10 = lNotas.lGetValue(9)
        End With

        ' Detalle
        Dim lIt As New List(Of cItemTrans)
        Dim lTx As New List(Of cTax)
        ' Running line number starting at 1. It is written to both the item and its tax row, so
        ' the two stay linked by NroLinea.
        Dim nCant As Integer = 0

        For Each oDet As cDetalles In oEnc.Detalles
            nCant = nCant + 1
            ' Only the first nine pieces are used, because Descrip10 is taken by CPBS.
            Dim lLineas As List(Of String) = oDet.Descrip.SplitXChar(40).ToList()
            ' Manejo de impuesto
            Dim sTipoTax As String = oDet.TipoTax ' Debe ser un numero (porcentaje)
            ' CDbl throws InvalidCastException when TipoTax is not numeric, so the whole
            ' conversion fails for that document.
            Dim bTieneTax As Boolean = CDbl(sTipoTax) <> 0
            Dim nTipoIVA As Integer = 0
            Dim nPorIVA As Decimal = 0
            ' Determina Tipo de IVA
            Select Case sTipoTax
                Case "110502" ' La factura 7%
                    nTipoIVA = 1
                    nPorIVA = 7
                Case "110505" ' La factura 10%
                    nTipoIVA = 2
                    nPorIVA = 10
                Case "110508" ' La Factura 15%
                    nTipoIVA = 3
                    nPorIVA = 15
            End Select

            Dim oIt As New cItemTrans
            With oIt
                .CodItem = oDet.CodItem
                .Descrip1 = lLineas.lGetValue(0)
                .Descrip2 = lLineas.lGetValue(1)
                .Descrip3 = lLineas.lGetValue(2)
                .Descrip4 = lLineas.lGetValue(3)
                .Descrip5 = lLineas.lGetValue(4)
                .Descrip6 = lLineas.lGetValue(5)
                .Descrip7 = lLineas.lGetValue(6)
                .Descrip8 = lLineas.lGetValue(7)
                .Descrip9 = lLineas.lGetValue(8)
                .Descrip10 = oDet.CPBS
                .Refere = oDet.Refere
                .Cantidad = oDet.Cantidad
                .Precio = oDet.Precio
                .Descuento = oDet.Descuento
                .NroLinea = nCant
                ' A taxed line is marked 0 (not exempt) and an untaxed line is marked 1.
                .EsExento = If(bTieneTax, 0, 1)
                .TipoIVA = nTipoIVA
                .Unidad = oDet.Unidad
            End With
            lIt.Add(oIt)

            ' Crear el Tax
            If bTieneTax Then
                Dim oItTax As New cTax
                With oItTax
                    .CodSucu = "001"
                    .NroLinea = nCant
                    .CodItem = oDet.CodItem
                    .CodTaxs = "FISCAL"
                    .Monto = 0
                    .MtoTax = nPorIVA
                    ' Taxable base is quantity times price, before the line discount. For example,
                    ' 3 × 12.50 gives 37.50.
                    .TGravable = oDet.Cantidad * oDet.Precio
                    .EsReten = 0
                    .TipoIVA = nTipoIVA
                    .EsPorct = 1
                End With
                lTx.Add(oItTax)
            End If

        Next

        [oF].lItemsTrans = lIt
        [oF].lItemsTax = lTx

        ' Consulta de datos del cliente
        Dim lMail As List(Of String) = oEnc.DirecCli.SplitXChar(60).ToList()
        ' Lookup key joins client type, ID and DV with hyphens, so "2", "123" and "45" give
        ' "2-123-45". The ID3 on the client comes from this result, while the transaction's ID3
        ' keeps the raw header ID.
        Dim oCliFiscal As cClient = FiscalCatalog.getClienteDatosFiscalesPan($"{oEnc.TipoCli}-{oEnc.IDCli}-{oEnc.DV}")
        Dim sTipoID3 As String = oCliFiscal.ID3
        Dim oCli As New cClient
        With oCli
            .CodClie = "01"
            .Descrip = oEnc.DescripCli
            .ID3 = sTipoID3
            .TipoID3 = oCliFiscal.TipoID3
            .TipoCli = oCliFiscal.TipoCli
            .DescripExt = ""
            .Direc1 = lMail.lGetValue(0)
            .Direc2 = lMail.lGetValue(1)
            .Direc3 = lMail.lGetValue(2)
            .Clase = sClase
            .Email = oEnc.Email
            .ZipCode = ""
            .Telef = oEnc.Telef
            .Fax = ""

            ' Ubicacion
            .EstadoCod = oCliFiscal.EstadoCod
            .EstadoDescrip = oCliFiscal.EstadoDescrip
            .CiudadCod = oCliFiscal.CiudadCod
            .CiudadDescrip = oCliFiscal.CiudadDescrip
            .MunicipioCod = oCliFiscal.MunicipioCod
            .MunicipioDescrip = oCliFiscal.MunicipioDescrip
            .DigitoVerificador = oCliFiscal.DigitoVerificador

        End With

        [oF].oClient = oCli

        ' This is reached only when the header type was "30956", and in that case an empty
        ' reference is attached.
        If [oF].TipoFac = "30953" Then
            [oF].oReferencia = New cReferencia
            [oF].oReferencia.HaciendaRespuesta = ""
        End If

        Return [oF]
    End Function

End Class

Public Class trans

    ''' <summary>
    ''' Función para ordenar de forma cronológica una lista.
    ''' </summary>
    Public Shared Function oTrans2ErrorIF(lTrans As List(Of cTransERP), oAConfig As cConfig)
        ' String comparison in Visual Basic treats Nothing as an empty string. A missing config or
        ' data source therefore gives False and selects the Notas10 column.
        Dim b As Boolean = (oAConfig?.oOtraFuenteDatos?.FuenteDatos = "FB")
        If b Then
            ' Both branches yield the same columns except the fourth, which is ID3 here and
            ' Notas10 below. Intentos is always an empty string.
            Return (From oT In lTrans
                    Select oT.TipoDesc, Numero = oT.NumeroD, oT.FechaE, oT.ID3, oT.Descrip, oT.MtoTotal, oT.V, Tipo = oT.TipoFac, nroInterno = oT.NroUnico, CodCliente = oT.CodClie, oT.CodSucu, oT.ONumero, Intentos = "", mensaje = oT.RespuestaError) _
                   .OrderBy(Function(c) c.FechaE) _
                   .ToList
        Else
            Return (From oT In lTrans
                    Select oT.TipoDesc, Numero = oT.NumeroD, oT.FechaE, oT.Notas10, oT.Descrip, oT.MtoTotal, oT.V, Tipo = oT.TipoFac, nroInterno = oT.NroUnico, CodCliente = oT.CodClie, oT.CodSucu, oT.ONumero, Intentos = "", mensaje = oT.RespuestaError) _
                   .OrderBy(Function(c) c.FechaE) _
                   .ToList
        End If


    End Function
End Class

Public Class WS

    Public Shared Function getDatosFiscales(oTF As cCydeTra) As cClient
        ' Only the code "0" counts as success; any other code yields a client carrying the service
        ' message and result instead of RUC data.
        Dim oWSDatos As WSTFHKAPan.ConsultarRucDVResponse = HKAFEL.Envio.VerificarRUC(oTF)
        Dim oCli As New cClient

        Select Case oWSDatos.codigo
            Case "0" ' Resultado exitoso

                Dim oCli1 As New cClient
                With oCli1
                    .CodClie = "127143"
                    .ID3 = oWSDatos.infoRuc.ruc
                    .Descrip = oWSDatos.infoRuc.razonSocial
                    ' CInt throws if the returned DV is not numeric.
                    .DigitoVerificador = CInt(oWSDatos.infoRuc.dv)
                    .DescripExt = $"Afiliado FE {oWSDatos.infoRuc.afiliadoFE} {oWSDatos.mensaje}"
                End With
                oCli = oCli1
            Case Else ' Error
                oCli = New cClient With {.CodClie = "209751", .DescripExt = oWSDatos.mensaje, .Descrip = oWSDatos.resultado}
        End Select

        Return oCli
    End Function
End Class

''' <summary>
''' Pairs a timestamp with a list of strings; lArchivos stays Nothing until a list is assigned.
''' </summary>
Public Class cInfoHF
    Public Property Fecha As DateTime
    Public Property lArchivos As List(Of String)
End Class
