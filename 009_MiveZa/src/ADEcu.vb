Imports CydeTra
Imports TalteRex
Imports App

''' <summary>
''' ADCOL's methods share one pattern: they store the text they build in the shared
''' SharedServices.ConnectionString and then pass it to SharedServices.ConnectorPrimary. Each call
''' overwrites that shared value, so after a call it holds the last text built.
''' </summary>
Public Class ADCOL

#Region "ADODB CORRELATIVOS ELECTRONICOS"
    ''' <summary>
    ''' Reads the correlative's ValueStr and then its ValueInt, so "FE" and 15 give "FE15". Two
    ''' texts are chosen by TipoFac, and both go with branch, document number and prefix into a
    ''' single Transaccion call.
    ''' </summary>
    Public Shared Function putCorrelativoFacturaElectronica(oTrERP As cTransERP) As cRespTran
        Dim sPrefijo As String = oTrERP.oCorrelativos.ValueStr + oTrERP.oCorrelativos.ValueInt.ToString
        Dim sTipoFac = EmbeddedStrings.GetText(30959)
        Dim sAdic = EmbeddedStrings.GetText(99157)
        ' Any TipoFac other than the text behind key 30950 switches both sTipoFac and sAdic to the
        ' alternate pair; they are never mixed.
        If oTrERP.TipoFac <> EmbeddedStrings.GetText(30950) Then
            sTipoFac = EmbeddedStrings.GetText(30990)
            sAdic = EmbeddedStrings.GetText(111624)
        End If
        ' sTipoFac fills two placeholders of the format, so both slots always carry the same
        ' value.
        SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(282674), sPrefijo, oTrERP.CodSucu, oTrERP.TipoFac, oTrERP.NumeroD, sTipoFac, sTipoFac, sAdic)
        Dim oRes = SharedServices.ConnectorPrimary.Transaccion(SharedServices.ConnectionString)
        ' On failure, NUMEROD of the returned response is replaced with a fixed text, so callers
        ' get it instead of whatever Transaccion set.
        If oRes.EsError Then
            oRes.NUMEROD = EmbeddedStrings.GetText(287456)
        End If
        Return oRes
    End Function
#End Region

#Region "ADODB CLIENTES COLOMBIA"

    ''' <summary>
    ''' Looks up the extra-table number, formats it into a table name and reads the client's extra
    ''' row as a cClientInfoCol. The passed-in oClient itself is changed and returned, not a copy.
    ''' </summary>
    Public Shared Function getSaclieColTransaccion(oClient As cClient) As cClient
        Dim iTblAdic As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp(EmbeddedStrings.GetText(8973), EmbeddedStrings.GetText(287483)).TablaAdic
        Dim sTbl As String = String.Format(EmbeddedStrings.GetText(9003), iTblAdic)
        SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(287496), sTbl, EscaparTexto(oClient.CodClie))
        Dim oCol = SharedServices.ConnectorPrimary.Objeto(Of cClientInfoCol)(SharedServices.ConnectionString)
        ' And/Or evaluate every operand, so oCol's fields are read even when TipoID3 is not 1. One
        ' missing field (a zero TipoIdentificacion or an empty RegimenFiscal or
        ' ResponsabilidadesFiscales) replaces all four fields with defaults, including those
        ' already filled.
        If oClient.TipoID3 = 1 And (oCol.TipoIdentificacion = 0 Or oCol.RegimenFiscal = "" Or oCol.ResponsabilidadesFiscales = "") Then
            With oCol
                .TipoIdentificacion = 13
                .RegimenFiscal = EmbeddedStrings.GetText(276224)
                .ResponsabilidadesFiscales = EmbeddedStrings.GetText(275587)
                .ActividadEconomica = EmbeddedStrings.GetText(216193)
            End With
        End If
        oClient.oInfoCol = oCol
        Return oClient
    End Function

    ''' <summary>
    ''' The same search text, with every occurrence of one embedded text replaced by another, fills
    ''' three slots of the filter, and each resulting row maps to a cClient.
    ''' </summary>
    Public Shared Function getSaclieCols(sBuscar As String) As List(Of cClient)
        Dim iTblAdic As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp(EmbeddedStrings.GetText(8973), EmbeddedStrings.GetText(287483)).TablaAdic
        Dim sTbl As String = String.Format(EmbeddedStrings.GetText(9003), iTblAdic)
        Dim sWhere As String = String.Format(EmbeddedStrings.GetText(92300), sBuscar.Replace(EmbeddedStrings.GetText(71018), EmbeddedStrings.GetText(92464)), sBuscar.Replace(EmbeddedStrings.GetText(71018), EmbeddedStrings.GetText(92464)), sBuscar.Replace(EmbeddedStrings.GetText(71018), EmbeddedStrings.GetText(92464)))
        SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(288462), sTbl, sWhere)
        Dim oCol As List(Of cClient) = SharedServices.ConnectorPrimary.Listas(Of cClient)(SharedServices.ConnectionString)
        Return oCol
    End Function

    ''' <summary>
    ''' Arguments follow the format's slot order: nine client fields, then CodClie and the table
    ''' name twice each, CodClie again, then five oInfoCol fields. oInfoCol must already be set, for
    ''' example by getSaclieColTransaccion, because its members are read here.
    ''' </summary>
    Public Shared Function putSaclieCol(oClie As cClient) As cRespTran
        Dim iTblAdic As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp(EmbeddedStrings.GetText(8973), EmbeddedStrings.GetText(287483)).TablaAdic
        Dim sTbl As String = String.Format(EmbeddedStrings.GetText(9003), iTblAdic)
        SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(289314), EscaparTexto(oClie.ID3), EscaparTexto(oClie.TipoID3), EscaparTexto(oClie.Direc1), EscaparTexto(oClie.Direc2), EscaparTexto(oClie.EstadoCod), EscaparTexto(oClie.CiudadCod), EscaparTexto(oClie.Telef), EscaparTexto(oClie.Email), EscaparTexto(oClie.ZipCode), EscaparTexto(oClie.CodClie), sTbl, EscaparTexto(oClie.CodClie), sTbl, EscaparTexto(oClie.CodClie), EscaparTexto(oClie.oInfoCol.TipoIdentificacion), EscaparTexto(oClie.oInfoCol.DigitoVerificador), EscaparTexto(oClie.oInfoCol.RegimenFiscal), EscaparTexto(oClie.oInfoCol.ResponsabilidadesFiscales), EscaparTexto(oClie.oInfoCol.ActividadEconomica))
        Return SharedServices.ConnectorPrimary.Transaccion(SharedServices.ConnectionString)
    End Function

    ''' <summary>
    ''' Only strings are changed: "O'Neil" becomes "O''Neil". An integer such as 13 and Nothing come
    ''' back unchanged.
    ''' </summary>
    Private Shared Function EscaparTexto(oValor As Object) As Object
        Dim sValor As String = TryCast(oValor, String)
        If sValor Is Nothing Then Return oValor
        Return sValor.Replace("'", "''")
    End Function

    Public Shared Function getColEstados() As List(Of cEntidadMini)
        SharedServices.ConnectionString = EmbeddedStrings.GetText(290418)
        Return SharedServices.ConnectorPrimary.Listas(Of cEntidadMini)(SharedServices.ConnectionString)
    End Function

    ''' <summary>
    ''' A Nothing state falls back to 50. IIf evaluates both arms, which is harmless here since both
    ''' are plain values.
    ''' </summary>
    Public Shared Function getColCiudades(iEstado As Object) As List(Of cEntidadMini)
        iEstado = IIf(iEstado IsNot Nothing, iEstado, 50)
        SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(290562), EscaparTexto(iEstado))
        Return SharedServices.ConnectorPrimary.Listas(Of cEntidadMini)(SharedServices.ConnectionString)
    End Function

    ''' <summary>
    ''' Returns False with no query when TablaAdic is zero or negative. Otherwise it returns the
    ''' first column of the first result row, turned into a Boolean by late binding, so the result
    ''' must have at least one row.
    ''' </summary>
    Public Shared Function getVerificarCamposAdicionales() As Boolean
        Dim iTblAdic As Integer = SpoolerQueries.getSAAGRUPOSAliasGrp(EmbeddedStrings.GetText(8973), EmbeddedStrings.GetText(287483)).TablaAdic
        If iTblAdic > 0 Then
            Dim sTbl As String = String.Format(EmbeddedStrings.GetText(9003), iTblAdic)
            SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(290738), sTbl, sTbl, sTbl)
            Return SharedServices.ConnectorPrimary.Tabla(SharedServices.ConnectionString).AsEnumerable()(0)(0)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Has three outcomes. If no extra table is assigned and none exists, the next number is
    ''' TablaAdicUlt + 1 (4 gives 5) and two statements run in order. If one exists, it only shows a
    ''' message naming that next table, and the answer is ignored. Otherwise it does nothing. It
    ''' always returns 0.
    ''' </summary>
    Public Shared Function crearColTablasAdicionales() As Object
        Dim oAAGRUPOSAliasGrp As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp(EmbeddedStrings.GetText(8973), EmbeddedStrings.GetText(287483))
        If oAAGRUPOSAliasGrp.TablaAdic = 0 And Not oAAGRUPOSAliasGrp.TablaAdicExiste Then
            Dim iTblAdicNew As Integer = oAAGRUPOSAliasGrp.TablaAdicUlt + 1
            Dim sTbl As String = String.Format(EmbeddedStrings.GetText(9003), iTblAdicNew)
            SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(291666), sTbl, sTbl)
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)

            ' The new number fills all eleven placeholders. This runs only after the first
            ' statement, which uses the same table name, has executed.
            SharedServices.ConnectionString = String.Format(EmbeddedStrings.GetText(292736), iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew, iTblAdicNew)
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        ElseIf oAAGRUPOSAliasGrp.TablaAdicExiste Then
            Dim iTblAdicNew As Integer = oAAGRUPOSAliasGrp.TablaAdicUlt + 1
            Dim sTbl As String = String.Format(EmbeddedStrings.GetText(9003), iTblAdicNew)
            Dim oRes As MsgBoxResult = MsgBox(String.Format(EmbeddedStrings.GetText(89308), sTbl), MsgBoxStyle.Exclamation, ProgramSettings.ProgramInfo.sNombre)
        End If
        Return 0
    End Function


#End Region


End Class

''' <summary>
''' cReporteX holds sales and credit-note amounts split into exempt, three taxable bases with their
''' taxes, and IGTF. Each *Total property is sales minus credit notes: ExentoVentas 100 and ExentoNC
''' 30 give ExentoTotal 70.
''' </summary>
Public Class cReporteX
    Public Property ExentoVentas As Decimal
    Public Property Gravable1Ventas As Decimal
    Public Property Impuesto1Ventas As Decimal
    Public Property Gravable2Ventas As Decimal
    Public Property Impuesto2Ventas As Decimal
    Public Property Gravable3Ventas As Decimal
    Public Property Impuesto3Ventas As Decimal
    Public Property IGTFVentas As Decimal

    Public Property ExentoNC As Decimal
    Public Property Gravable1NC As Decimal
    Public Property Impuesto1NC As Decimal
    Public Property Gravable2NC As Decimal
    Public Property Impuesto2NC As Decimal
    Public Property Gravable3NC As Decimal
    Public Property Impuesto3NC As Decimal
    Public Property IGTFNC As Decimal

    ''' <summary>
    ''' These Int16 counters hold at most 32767 each, and no computed property here reads them.
    ''' </summary>
    Public Property NroVentas As Int16
    Public Property NroVentasAnuladas As Int16
    Public Property NroNC As Int16
    Public Property NroNCAnuladas As Int16

    Public ReadOnly Property ExentoTotal As Decimal
        Get
            Return ExentoVentas - ExentoNC
        End Get
    End Property
    Public ReadOnly Property Gravable1Total As Decimal
        Get
            Return Gravable1Ventas - Gravable1NC
        End Get
    End Property
    Public ReadOnly Property Impuesto1Total As Decimal
        Get
            Return Impuesto1Ventas - Impuesto1NC
        End Get
    End Property
    Public ReadOnly Property Gravable2Total As Decimal
        Get
            Return Gravable2Ventas - Gravable2NC
        End Get
    End Property
    Public ReadOnly Property Impuesto2Total As Decimal
        Get
            Return Impuesto2Ventas - Impuesto2NC
        End Get
    End Property
    Public ReadOnly Property Gravable3Total As Decimal
        Get
            Return Gravable3Ventas - Gravable3NC
        End Get
    End Property
    Public ReadOnly Property Impuesto3Total As Decimal
        Get
            Return Impuesto3Ventas - Impuesto3NC
        End Get
    End Property
    Public ReadOnly Property IGTFTotal As Decimal
        Get
            Return IGTFVentas - IGTFNC
        End Get
    End Property

    ''' <summary>
    ''' Adds all eight sales fields, bases and taxes alike: 100 exempt plus 200 base plus 32 tax
    ''' gives 332.
    ''' </summary>
    Public ReadOnly Property TotalVentas As Decimal
        Get
            Return ExentoVentas + Gravable1Ventas + Impuesto1Ventas + Gravable2Ventas + Impuesto2Ventas + Gravable3Ventas + Impuesto3Ventas + IGTFVentas
        End Get
    End Property

    Public ReadOnly Property TotalNC As Decimal
        Get
            Return ExentoNC + Gravable1NC + Impuesto1NC + Gravable2NC + Impuesto2NC + Gravable3NC + Impuesto3NC + IGTFNC
        End Get
    End Property

    ''' <summary>
    ''' Equals the sum of the eight per-bucket totals: with sales 332 and notes 50, TotalGeneral is
    ''' 282.
    ''' </summary>
    Public ReadOnly Property TotalGeneral As Decimal
        Get
            Return TotalVentas - TotalNC
        End Get
    End Property
End Class
