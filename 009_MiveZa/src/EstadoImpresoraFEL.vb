Imports CydeTra


''' <summary>
''' Builds a printer status for a configuration. getEstadoImpresora chooses by manufacturer code
''' whether to run the checks in verificarCaracteresPermitidos. Those checks compare the
''' point-of-sale, invoice and electronic-invoice prefixes read through SpoolerQueries with the
''' configuration, then check a setting for additional fields. For one electronic-invoicing provider
''' they also ask that provider for its remaining folios. Every path returns one cEstadoImpresora:
''' either cEstadoImpresora.Esperado or one built by Create from a message and a detail.
''' </summary>
Public Class EstadoImpresoraFEL

    ''' <summary>
    ''' Only the listed manufacturers get prefix and folio validation; any other returns the
    ''' expected status unchanged.
    ''' </summary>
    Public Shared Function getEstadoImpresora(oC As cConfig) As cEstadoImpresora
        ' This instance is always replaced by one of the Select branches before it is returned.
        Dim oEstadoImpresora As cEstadoImpresora = New cEstadoImpresora


        Select Case oC.CodFabricante
            Case StringResources.StringTable.GetText(214145),
                 cMaquinaFiscal.MAXIMA_ZAC,
                 cMaquinaFiscal.MAXIMA_ZAC_USB,
                 cMaquinaFiscal.MAXIMA_ZAC_FULL,
                 cMaquinaFiscal.ZEBRA

                ' The first case label uses the same string-table entry that
                ' verificarCaracteresPermitidos later compares against the provider.
                oEstadoImpresora = verificarCaracteresPermitidos(oC)

            Case Else
                oEstadoImpresora = cEstadoImpresora.Esperado
        End Select

        Return oEstadoImpresora

    End Function


    Private Shared Function verificarCaracteresPermitidos(oC As cConfig) As cEstadoImpresora

        Dim oEstadoImpresora As cEstadoImpresora = New cEstadoImpresora


        ' All three prefixes and the setting are read before any check, so every query runs even
        ' when the first check fails.
        Dim sPrefijoPventa As String = SpoolerQueries.getPrefijoFacturaPuntoVentas(oC)
        Dim sPrefijoFact As String = SpoolerQueries.getPrefijoFactura(oC)
        Dim sPrefijoFE As String = SpoolerQueries.getPrefijoFacturaElectronica(oC)
        Dim bVerficarCamposAdicionales As Boolean = ADCOL.getVerificarCamposAdicionales()

        ' Checks run in order and only the first failure is reported, so later checks can assume
        ' the stored and configured point-of-sale prefixes match, ignoring case.
        If sPrefijoPventa.ToUpper <> oC.PrefijoPVenta.ToUpper Then
            oEstadoImpresora = cEstadoImpresora.Create(StringResources.StringTable.GetText(276489), ES_IMPRESION_DETALLES.LISTA_BLANCA)
        ElseIf sPrefijoPventa.Length < 1 Then
            oEstadoImpresora = cEstadoImpresora.Create(StringResources.StringTable.GetText(276205), ES_IMPRESION_DETALLES.PVENTA_NULO)
        ElseIf IsNumeric(sPrefijoPventa) Then
            oEstadoImpresora = cEstadoImpresora.Create(StringResources.StringTable.GetText(276494), ES_IMPRESION_DETALLES.PVENTA_NUMERO)
        ElseIf sPrefijoFact.Length <> 0 Then
            oEstadoImpresora = cEstadoImpresora.Create(StringResources.StringTable.GetText(276499), ES_IMPRESION_DETALLES.PREF_FACT)
        ElseIf sPrefijoFE.Length > 0 AndAlso sPrefijoFE = Left(sPrefijoPventa, sPrefijoFE.Length) Then
            oEstadoImpresora = cEstadoImpresora.Create(StringResources.StringTable.GetText(276504), String.Format(ES_IMPRESION_DETALLES.PREF_FE, sPrefijoFE, sPrefijoPventa))
        ElseIf bVerficarCamposAdicionales = False Then
            oEstadoImpresora = cEstadoImpresora.Create(StringResources.StringTable.GetText(276509), ES_IMPRESION_DETALLES.CAMPOS_ADICIONALES_FALSE)
        Else
            Select Case oC.oFactElec.Proveedor
                Case StringResources.StringTable.GetText(214145)
                    ' The provider reply is read as "status|detail"; a reply without a pipe throws
                    ' IndexOutOfRangeException.
                    Dim aEstadoFolio As String() = JalviMex.CytaviaProvider.Envio.getFoliosRestantes(oC).Split("|"c)
                    oEstadoImpresora = cEstadoImpresora.Create(aEstadoFolio(0), aEstadoFolio(1))
                ' Other providers get the expected status without any folio request.
                Case Else
                    oEstadoImpresora = cEstadoImpresora.Esperado
            End Select
        End If

        Return oEstadoImpresora


    End Function

End Class
