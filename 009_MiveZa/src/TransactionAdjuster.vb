' Rescales and recomputes the money figures of a transaction. ActualizarUnidad replaces item units
' missing from the unit catalog with "UND". FactorDividir and FactorMultiplicador scale header
' totals, item prices and tax amounts by the transaction's own Factor, down or up.
' AjustarTransaccion rounds item figures, spreads the header discount over each percentage line
' tax, groups the line taxes into summary taxes and rebuilds the header totals from them. Each
' method returns the object it was given after changing its fields, with the lists rebuilt from
' the same elements.
Imports CydeTra

Public Class TransactionAdjuster
    Public Shared Function ActualizarUnidad(lItems As List(Of cItemTrans)) As List(Of cItemTrans)
        Dim lItems_ = New List(Of cItemTrans)
        For Each oItem In lItems
            Try
                ' FirstOrDefault gives Nothing when the unit is not in the catalog.
                ' Nothing?.Length > 0 then evaluates to Nothing, which If treats as false, so a
                ' missing or empty unit becomes "UND".
                Dim OUnidad = CatalogColumns.getColUnidades.Where(Function(a) a = oItem.Unidad).FirstOrDefault
                oItem.Unidad = If(OUnidad?.Length > 0, OUnidad, "UND")
            Catch ex As Exception
                ' A failed lookup is only printed, and the item is still added with its unit
                ' unchanged.
                Debug.Print(ex.Message)
            End Try
            lItems_.Add(oItem)
        Next
        Return lItems_
    End Function
    ''' <summary>
    ''' Divides by Factor, for example Monto 1000 with Factor 10 becomes 100. Unlike
    ''' FactorMultiplicador, this scales lItemsTax but leaves lPays untouched.
    ''' </summary>
    Public Shared Function FactorDividir(oVn As cTransERP) As cTransERP
        With oVn
            ' Factor itself is never reassigned, so every field is divided by the same value.
            .CancelA /= .Factor
            .CancelC /= .Factor
            .CancelE /= .Factor
            .CancelI /= .Factor
            .CancelT /= .Factor

            .Contado /= .Factor
            .Credito /= .Factor
            .Descuentos /= .Factor
            .Fletes /= .Factor
            .Monto /= .Factor
            .MontoImp /= .Factor
            .MontoItems /= .Factor
            .MtoTotal /= .Factor
            .RetenIVA /= .Factor
            .TExento /= .Factor
            .TGravable /= .Factor
        End With

        'Actualizar valores de Items
        Dim lItemsTrans = New List(Of cItemTrans)
        For Each oLn In oVn.lItemsTrans
            With oLn
                .Precio /= oVn.Factor
                .PriceO /= oVn.Factor
                .TotalItem /= oVn.Factor
            End With
            lItemsTrans.Add(oLn)
        Next
        oVn.lItemsTrans = lItemsTrans
        'Actualizar valores de Impuestos
        Dim lItemsTax = New List(Of cTax)
        For Each oLn In oVn.lTAXES
            With oLn
                .Monto /= oVn.Factor
                .TGravable /= oVn.Factor
            End With
            lItemsTax.Add(oLn)
        Next
        oVn.lTAXES = lItemsTax

        'Actualizar valores de Impuestos por linea
        lItemsTax = New List(Of cTax)
        For Each oLn In oVn.lItemsTax
            With oLn
                .Monto /= oVn.Factor
                .TGravable /= oVn.Factor
            End With
            lItemsTax.Add(oLn)
        Next
        oVn.lItemsTax = lItemsTax
        Return oVn
    End Function
    'Factor multiplicador para informacion desde ERP
    Public Shared Function FactorMultiplicador(oTrERP As cTransERP) As cTransERP
        '...Actualizar valores Totalizadores con Factor
        With oTrERP
            .CancelA *= .Factor
            .CancelC *= .Factor
            .CancelE *= .Factor
            .CancelI *= .Factor
            .CancelT *= .Factor

            .Contado *= .Factor
            .Credito *= .Factor
            .Descuentos *= .Factor
            .Fletes *= .Factor
            .Monto *= .Factor
            .MontoImp *= .Factor
            .MontoItems *= .Factor
            .MtoTotal *= .Factor
            .RetenIVA *= .Factor
            .TExento *= .Factor
            .TGravable *= .Factor
        End With
        '...Actualizar valores de Items
        Dim lItemsTrans = New List(Of cItemTrans)
        For Each oLn In oTrERP.lItemsTrans
            With oLn
                .Precio *= oTrERP.Factor
                .PriceO *= oTrERP.Factor
                .TotalItem *= oTrERP.Factor
            End With
            lItemsTrans.Add(oLn)
        Next
        oTrERP.lItemsTrans = lItemsTrans
        '...Actualizar valores de PAGOS
        Dim lPays = New List(Of cPay)
        For Each oLn In oTrERP.lPays
            With oLn
                ' Payments are scaled only in this direction.
                .PagoMonto *= oTrERP.Factor
            End With
            lPays.Add(oLn)
        Next
        oTrERP.lPays = lPays

        '...Actualizar valores de IMPUESTOS
        Dim lItemsTax = New List(Of cTax)
        ' A missing tax list is replaced by an empty one, so the loop runs zero times and the
        ' transaction ends with an empty lTAXES.
        If oTrERP.lTAXES Is Nothing Then
            oTrERP.lTAXES = New List(Of cTax)
        End If
        For Each oLn In oTrERP.lTAXES
            With oLn
                .Monto *= oTrERP.Factor
                .TGravable *= oTrERP.Factor
            End With
            lItemsTax.Add(oLn)
        Next
        oTrERP.lTAXES = lItemsTax
        Return oTrERP

    End Function
    ''' <summary>
    ''' Works through three stages in order: it rounds items, recomputes line taxes from the rounded
    ''' totals, then derives the summary taxes and header totals. Each later stage reads what the
    ''' earlier one wrote.
    ''' </summary>
    Shared Function AjustarTransaccion(oTF As cCydeTra) As cCydeTra
        Dim oTrERP As cTransERP = oTF.oTransERP
        ' Uses 2 decimals, except for CodPais "DO", which uses the configured Decim, or 4 when
        ' Decim is not positive.
        Dim nDec As Integer = If(oTF.oConfig.CodPais = "DO", If(oTF.oConfig.Decim > 0, oTF.oConfig.Decim, 4), 2)
        With oTrERP
            Dim MontoItemsTax As Decimal = 0D, MontoItemsNoTax As Decimal = 0D, PorctDescuento As Decimal = 0D
            .Fletes = Math.Round(.Fletes, nDec)
            Dim lItems As New List(Of cItemTrans), xGravDesc As Boolean = 0
            'Ajustamos el tema del redondeo
            For Each oItem In .lItemsTrans
                ' An item with no line tax for its NroLinea is marked exempt (EsExento 1) below.
                xGravDesc = .lItemsTax.Where(Function(a) a.NroLinea = oItem.NroLinea).ToList.Count <= 0
                oItem.Cantidad = Math.Round(oItem.Cantidad, nDec)
                oItem.PriceO = Math.Round(oItem.PriceO, nDec)
                oItem.Precio = Math.Round(oItem.Precio, nDec)
                oItem.EsExento = If(xGravDesc, 1, 0)
                ' TotalItem is rebuilt from the rounded quantity and price. Math.Round rounds
                ' halves to even, so Cantidad 2.5 × Precio 3.333 at 2 decimals gives 2.5 × 3.33 =
                ' 8.325, which rounds to 8.32.
                oItem.TotalItem = Math.Round(oItem.Cantidad * oItem.Precio, nDec)
                lItems.Add(oItem)
            Next
            .lItemsTrans = lItems
            Dim MtoOItems As Decimal = .lItemsTrans.Select(Function(a) a.TotalItem).Sum
            ' Gives the header discount as a percent of the item sum, for example Descuentos 50
            ' over items totalling 1000 gives 5.
            PorctDescuento = If(.Descuentos > 0, (.Descuentos * 100) / (MtoOItems), 0D)
            ' For TipoCli 99 the line taxes are kept as received and only regrouped below.
            If .oClient.TipoCli <> 99 Then
                Dim lItemsTaxs As New List(Of cTax)
                For Each oTax In .lItemsTax
                    Dim oItemsTax = .lItemsTrans.Where(Function(a) a.NroLinea = oTax.NroLinea).ToList
                    ' A tax whose NroLinea matches no item is dropped from lItemsTax. When several
                    ' items share a line number, only the first one is used.
                    If oItemsTax.Count Then
                        Dim MtoTGrav = oItemsTax.First.TotalItem, Cxt = oItemsTax.First.Cantidad
                        Dim MtoGrav = oItemsTax.First.TotalItem
                        Dim MontoTotalGra = oTax.Monto, MontoTotal = oTax.Monto
                        ' For a percentage tax the base is reduced by the discount share. For
                        ' example TotalItem 200, 5% discount and MtoTax 18 give base 190 and Monto
                        ' 34.2, while the undiscounted values are 200 and 36.
                        If oTax.EsPorct = 1 Then
                            MtoTGrav -= Math.Round(((PorctDescuento * MtoTGrav) / 100), nDec)
                            MontoTotalGra = Math.Round(((oTax.MtoTax * MtoTGrav) / 100), nDec)
                            MontoTotal = Math.Round(((oTax.MtoTax * MtoGrav) / 100), nDec)
                            With oTax
                                .TGravable = MtoTGrav
                                .Monto = MontoTotalGra
                                .TGravableOri = MtoGrav
                                .MontoOri = MontoTotal
                            End With
                        Else
                            With oTax
                                .TGravable = MtoTGrav
                                ' A non-percentage tax is a per-unit amount, for example MtoTax
                                ' 0.5 × Cantidad 4 = 2, and its base keeps the undiscounted total.
                                .Monto = Math.Round((oTax.MtoTax * Cxt), nDec)
                            End With
                        End If
                        lItemsTaxs.Add(oTax)
                    End If
                Next
                .lItemsTax = lItemsTaxs
            End If
            ' Groups the percentage line taxes by their identifying fields and sums TGravable and
            ' Monto into new cTax objects. TGravableOri and MontoOri are not carried over.
            Dim lTaxes = (From oTax In .lItemsTax Where oTax.EsPorct = 1
                           Group By oTax.CodSucu, oTax.TipoFac, oTax.NumeroD, oTax.CodTaxs, oTax.TipoIVA, oTax.EsPorct, oTax.MtoTax, oTax.MtoTasa
                           Into Group
                               Select New cTax With {.CodSucu = CodSucu, .TipoFac = TipoFac, .NumeroD = NumeroD, .CodTaxs = CodTaxs, .TipoIVA = TipoIVA,
                               .EsPorct = EsPorct, .MtoTax = MtoTax, .MtoTasa = MtoTasa,
                               .TGravable = Group.Sum(Function(s) s.TGravable), .Monto = Group.Sum(Function(s) s.Monto)}).ToList
            Dim lTaxes2 = (From oTax In .lItemsTax Where oTax.EsPorct = 0
                           Group By oTax.CodSucu, oTax.TipoFac, oTax.NumeroD, oTax.CodTaxs, oTax.TipoIVA, oTax.EsPorct, oTax.MtoTax, oTax.MtoTasa
                           Into Group
                               Select New cTax With {.CodSucu = CodSucu, .TipoFac = TipoFac, .NumeroD = NumeroD, .CodTaxs = CodTaxs, .TipoIVA = TipoIVA,
                               .EsPorct = EsPorct, .MtoTax = MtoTax, .MtoTasa = MtoTasa,
                               .TGravable = Group.Sum(Function(s) s.TGravable), .Monto = Group.Sum(Function(s) s.Monto)}).ToList
            ' The summary list holds the percentage groups first, then the per-unit groups.
            lTaxes.AddRange(lTaxes2)
            MontoItemsTax = .lItemsTrans.Where(Function(a) a.EsExento = 0).Select(Function(a) a.TotalItem).Sum
            ' Each subtotal loses its discount share rounded on its own. For example, taxed 700
            ' and exempt 300 at 5% become 665 and 285.
            MontoItemsTax -= Math.Round(((PorctDescuento * MontoItemsTax) / 100), nDec)
            MontoItemsNoTax = .lItemsTrans.Where(Function(a) a.EsExento = 1).Select(Function(a) a.TotalItem).Sum
            MontoItemsNoTax -= Math.Round(((PorctDescuento * MontoItemsNoTax) / 100), nDec)
            Dim MontoImp = lTaxes.Select(Function(a) a.Monto).Sum
            .Monto = MtoOItems
            .MontoItems = MtoOItems
            ' The discount is recomputed from those rounded shares (35 + 15 = 50), so it can
            ' differ slightly from the incoming Descuentos.
            .Descuentos = MtoOItems - (MontoItemsTax + MontoItemsNoTax)
            .lTAXES = lTaxes
            .TGravable = MontoItemsTax
            .TExento = MontoItemsNoTax
            .MontoImp = MontoImp
            ' Net items plus freight plus the summed summary taxes, for example 665 + 285 + 10 +
            ' 119.7 = 1079.7.
            .MtoTotal = (MontoItemsTax + MontoItemsNoTax) + .Fletes + MontoImp
        End With
        oTF.oTransERP = oTrERP
        Return oTF
    End Function

End Class
