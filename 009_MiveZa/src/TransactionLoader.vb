' Reads the first sheet of a spreadsheet into a table, renames its columns by position, and maps
' each row to a cDatosTB record. getTransacciones groups those rows by purchase order number. Each
' group becomes one "FC" cTransERP, with a client, numbered item lines, IVA tax lines and summed
' totals. ObtenerDatos takes the spreadsheet path from the incoming transaction's Descrip and
' rebuilds every transaction from that file. It then selects the one whose ONumero matches and
' checks SpoolerQueries for an existing document. It posts the transaction only if no document
' number exists yet; otherwise it copies the stored number.
Imports CydeTra
Imports TalteRex.Extensiones
Imports TalteRex.FileManager


Public Class TransactionLoader
    ''' <summary>
    ''' One spreadsheet row. Its property names equal the column names assigned in getTransacciones,
    ''' so the table can be turned into this typed list.
    ''' </summary>
    Public Class cDatosTB
        Public Property FechaE As Date
        Public Property ClieDesc As String
        Public Property ClieCod As String
        Public Property Direc As String
        Public Property Phone As String
        Public Property Email As String
        Public Property ID3 As String
        Public Property OrdenC As String
        Public Property ItemCod As String
        Public Property ItemDesc As String
        Public Property Precio As Decimal
        Public Property Tax As Decimal
        Public Property PrecioTAX As Decimal
        Public Property Cant As Decimal
        Public Property Total As Decimal
        Public Property Factor As Decimal
        Public Property BsPrecio As Decimal
        Public Property BsTax As Decimal
        Public Property BsPrecioTAX As Decimal
        Public Property BsCant As Decimal
        Public Property BsTotal As Decimal
    End Class

    Public Shared Function getTransacciones(sArchivo As String) As List(Of cTransERP)
        Dim oTb As DataTable
        ' Only the first sheet listed by GetHojas is read.
        oTb = TalteRex.Excel.Excel.GetTablas(sArchivo, TalteRex.Excel.Excel.GetHojas(sArchivo).FirstOrDefault())
        ' Columns are renamed by index, so the sheet must have at least 21 columns in exactly this
        ' order, or the indexing fails.
        oTb.Columns(0).ColumnName = "FechaE"
        oTb.Columns(1).ColumnName = "ClieDesc"
        oTb.Columns(2).ColumnName = "ClieCod"
        oTb.Columns(3).ColumnName = "Direc"
        oTb.Columns(4).ColumnName = "Phone"
        oTb.Columns(5).ColumnName = "Email"
        oTb.Columns(6).ColumnName = "ID3"
        oTb.Columns(7).ColumnName = "OrdenC"
        oTb.Columns(8).ColumnName = "ItemCod"
        oTb.Columns(9).ColumnName = "ItemDesc"
        oTb.Columns(10).ColumnName = "Precio"
        oTb.Columns(11).ColumnName = "Tax"
        oTb.Columns(12).ColumnName = "PrecioTAX"
        oTb.Columns(13).ColumnName = "Cant"
        oTb.Columns(14).ColumnName = "Total"
        oTb.Columns(15).ColumnName = "Factor"
        oTb.Columns(16).ColumnName = "BsPrecio"
        oTb.Columns(17).ColumnName = "BsTax"
        oTb.Columns(18).ColumnName = "BsPrecioTAX"
        oTb.Columns(19).ColumnName = "BsCant"
        oTb.Columns(20).ColumnName = "BsTotal"

        Dim lData As List(Of cDatosTB) = oTb.toLista(Of cDatosTB)

        Dim aTrans As New List(Of cTransERP)

        ' One transaction is built per distinct OrdenC. Header fields come from the first row of
        ' that order, so client data on its later rows is ignored.
        For Each sOC In lData.Select(Function(j) j.OrdenC).Distinct
            Dim oD = lData.Where(Function(j) j.OrdenC = sOC).FirstOrDefault

            Dim dFechaE As Date = oD.FechaE
            ' The sheet date is given the current clock time. For example, a date at midnight read
            ' at 14:05:09 becomes that day at 14:05:09. A date that already carries a time has the
            ' clock time added on top.
            Dim dNow As TimeSpan = TimeOfDay.TimeOfDay
            dFechaE = dFechaE.AddHours(dNow.Hours)
            dFechaE = dFechaE.AddMinutes(dNow.Minutes)
            dFechaE = dFechaE.AddSeconds(dNow.Seconds)

            Dim oTransFC As New cTransERP With
            {
                .CodSucu = "00001",
                .TipoFac = "FC",
                .NumeroD = "",
                .ONumero = oD.OrdenC,
                .FechaE = dFechaE,
                .FechaV = dFechaE,
                .CodClie = oD.ClieCod,
                .Descrip = oD.ClieDesc,
                .ID3 = oD.ID3,
                .Direc1 = "",
                .Direc2 = "",
                .Telef = oD.Phone,
                .Descuentos = 0.00D,
                .Fletes = 0.00D,
                .CodEsta = "00000",
                .OrdenC = oD.OrdenC,
                .Notas1 = "", .Notas2 = "", .Notas3 = "", .Notas4 = "", .Notas5 = "",
                .Notas6 = "", .Notas7 = "", .Notas8 = "", .Notas9 = "", .Notas10 = "",
                .Credito = 0.00D,
                .CancelE = 0.00D, .CancelC = 0.00D, .Contado = 0.00D,
                .Factor = oD.Factor
            }

            ' The first three pieces of the split address fill Direc1 to Direc3. lGetValue is used
            ' so that missing pieces do not index past the list.
            Dim aD = oD.Direc.SplitXChar(60).ToList
            Dim oCli As New cClient With
            {
                .CodClie = oD.ClieCod,
                .Descrip = oD.ClieDesc,
                .ID3 = oD.ID3,
                .TipoID3 = 0,
                .TipoCli = 0,
                .DescripExt = "",
                .Direc1 = aD.lGetValue(0),
                .Direc2 = aD.lGetValue(1),
                .Direc3 = aD.lGetValue(2),
                .Clase = "",
                .Email = oD.Email,
                .ZipCode = "",
                .Telef = oD.Phone,
                .Fax = ""
            }

            oTransFC.oClient = oCli
            oTransFC.Descrip = oCli.Descrip
            oTransFC.ID3 = oCli.ID3
            ' The transaction's Direc1 is cut to 60 characters.
            oTransFC.Direc1 = Left(oCli.Direc1, 60)

            Dim lDItems = lData.Where(Function(j) j.OrdenC = sOC).ToList

            Dim lItems As New List(Of cItemTrans)
            Dim lTax As New List(Of cTax)

            Dim iNroLinea As Integer = 0

            For Each oD1 In lDItems
                Dim oItem As New cItemTrans

                Dim sItem = oD1.ItemCod
                ' Up to ten description pieces fill Descrip1 to Descrip10, and any beyond the
                ' tenth are dropped.
                Dim aDesc = oD1.ItemDesc.SplitXChar(40).ToList
                Dim dCant = oD1.Cant
                Dim dPrecio = oD1.Precio
                Dim dDesc = 0.00D

                ' Tax is read as a fraction and turned into a whole-percent string. For example,
                ' 0.16 gives "16", which is assigned implicitly to a String.
                Dim sCF As String = CInt(oD1.Tax * 100)
                Dim bEsIVA As Boolean = True

                Dim iTIVA As Integer = 0
                ' Nothing for a Decimal is 0, so exempt items keep a rate of 0.
                Dim dPorIVA As Decimal = Nothing

                ' Only 16, 8 and 31 percent count as IVA types 1, 2 and 3. Any other rate,
                ' including 0, marks the item exempt: EsExento is 1, TipoIVA is 0, and no tax line
                ' is created.
                Select Case sCF
                    Case "16"
                        iTIVA = 1
                        dPorIVA = 16
                    Case "8"
                        iTIVA = 2
                        dPorIVA = 8
                    Case "31"
                        iTIVA = 3
                        dPorIVA = 31
                    Case Else
                        bEsIVA = False
                End Select

                ' Line numbers restart at 1 for each transaction and tie each item to its tax
                ' line.
                iNroLinea += 1
                With oItem
                    .CodItem = sItem
                    .Descrip1 = aDesc.lGetValue(0)
                    .Descrip2 = aDesc.lGetValue(1)
                    .Descrip3 = aDesc.lGetValue(2)
                    .Descrip4 = aDesc.lGetValue(3)
                    .Descrip5 = aDesc.lGetValue(4)
                    .Descrip6 = aDesc.lGetValue(5)
                    .Descrip7 = aDesc.lGetValue(6)
                    .Descrip8 = aDesc.lGetValue(7)
                    .Descrip9 = aDesc.lGetValue(8)
                    .Descrip10 = aDesc.lGetValue(9)
                    .Refere = sItem
                    .Cantidad = dCant
                    .Precio = dPrecio
                    .Descuento = dDesc
                    .NroLinea = iNroLinea
                    .EsExento = If(bEsIVA, 0, 1)
                    .TipoIVA = iTIVA
                    ' The item total is computed from quantity times price rather than taken from
                    ' the sheet's Total. The discount is always 0 here.
                    .TotalItem = dCant * dPrecio
                End With

                lItems.Add(oItem)

                If bEsIVA Then
                    ' For example, Cant 2 and Precio 50 at 16 percent give TGravable 100 and Monto
                    ' 16.
                    Dim oTAX As New cTax With
                    {
                        .CodSucu = "00001",
                        .NroLinea = iNroLinea,
                        .CodItem = sItem,
                        .CodTaxs = "IVA",
                        .Monto = (dPorIVA * (dCant * dPrecio)) / 100,
                        .MtoTax = dPorIVA,
                        .TGravable = dCant * dPrecio,
                        .EsReten = 0,
                        .TipoIVA = iTIVA,
                        .EsPorct = 1
                    }

                    lTax.Add(oTAX)

                End If

            Next

            oTransFC.lItemsTrans = lItems
            oTransFC.lItemsTax = lTax

            ' For example, one taxed item of 100 at 16 percent plus an exempt item of 30 give
            ' Monto 130, TExento 30, TGravable 100, MontoImp 16 and MtoTotal 146.
            oTransFC.Monto = lItems.Sum(Function(j) j.TotalItem)
            oTransFC.TExento = lItems.Where(Function(j) j.EsExento = 1).Sum(Function(j) j.TotalItem)
            oTransFC.TGravable = lTax.Sum(Function(j) j.TGravable)
            oTransFC.MontoImp = lTax.Sum(Function(j) j.Monto)

            oTransFC.MtoTotal = oTransFC.TExento + oTransFC.TGravable + oTransFC.MontoImp

            aTrans.Add(oTransFC)

        Next

        Return aTrans
    End Function

    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        Dim oTrans As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        ' Descrip of the incoming transaction is used as the spreadsheet path.
        Dim sArchivo = oTrans.Descrip
        Dim aFC = getTransacciones(sArchivo)
        ' The whole file is rebuilt, and only the transaction whose ONumero matches the requested
        ' one is kept.
        Dim oTFac = aFC.Where(Function(j) j.ONumero = oTrans.ONumero).FirstOrDefault

        Dim oTrans1 = SpoolerQueries.getTransDB("FC", oTFac.ONumero)

        ' An empty NumeroD means no stored document exists for this order, so the transaction is
        ' posted and takes the number returned. Otherwise the stored number is reused, so a
        ' repeated call does not post the order again.
        If oTrans1.NumeroD.Length = 0 Then
            Dim oResp = SpoolerQueries.putTransaccion(oTFac)
            oTFac.NumeroD = oResp.NUMEROD
            ' The response's error flag and number are logged. NumeroD has already been assigned
            ' from the response regardless of that flag.
            App.SharedServices.TextLogger.TXTLogJson($"RespPutTrasn: {oResp.EsError} - {oResp.NUMEROD}")
        Else
            oTFac.NumeroD = oTrans1.NumeroD
        End If

        Return oTFac

    End Function

End Class
