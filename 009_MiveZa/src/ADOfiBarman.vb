' Reads sales documents, their line items, tax lines and customer data from the ERP databases, and
' combines them into one cTransERP object. getTransacciones loads the database and table names
' from the configuration credentials into the shared fields, and getItems and getCliente build
' their queries from those fields, so getTransacciones must run first. ObtenerDatos follows that
' order: header, then customer, then items. Each query is first written into
' App.SharedServices.ConnectionString and then passed to ConnectorPrimary, so that shared property
' always holds the most recent SQL text.
Imports TalteRex
Imports TalteRex.Extensiones
Imports System.Windows.Forms
Imports TalteRex.Conectar
Imports CydeTra
Imports PellaRa
Public Class ADOfiBarman
    ''' <summary>
    ''' These are set by getTransacciones and read by the other query methods. They are empty until
    ''' getTransacciones has run at least once.
    ''' </summary>
    Private Shared _databaseinv As String = ""
    Private Shared _databasecontable As String = ""
    Private Shared _servidor As String = ""
    Private Shared _imagen As String = ""
    Private Shared _tablas As String = ""
    ''' <summary>The kinds of read: one fiscal document (TipoFac F), one non-fiscal document, or a Z summary.</summary>
    Private Class Transaccion
        Public Const FISCAL As String = "F"
        Public Const NO_FISCAL As String = "NF"
        Public Const RESUMEN_POR_NUMEROZ As String = "Z"
    End Class
    ''' <summary>
    ''' Takes the header returned by getTransacciones and returns a new cTransERP that holds only
    ''' the line items, the tax lines and any partial discount.
    ''' </summary>
    Public Shared Function getItems(ByVal oTran As cTransERP) As cTransERP
        Dim item As New cTransERP
        Dim sTablaIva As String = If(oTran.TipoFac = "F", _imagen, _tablas)

        ' Single quotes in TipoFac and NumeroD are doubled so the values stay inside their SQL
        ' string literals. Both price columns are multiplied by the row's factor column.
        App.SharedServices.ConnectionString = String.Format("SELECT R.CodInve,Descrip1,Cantidad,PrecioUnit,D1,D2,PrecioTota*{4} as PrecioTota,PrecioSInf*{4},NroLinea,Factor FROM dbo.TransItem AS R LEFT JOIN {1}.Inventario AS I ON I.Cod_inve=R.CodInve WHERE TipoFac='{2}' AND NumeroD='{3}'", _databaseinv, _databasecontable, Replace(oTran.TipoFac, "'", "''"), Replace(oTran.NumeroD, "'", "''"), "r.factor")
        Dim itemsTrans As List(Of cItemTrans) = App.SharedServices.ConnectorPrimary.Listas(Of cItemTrans)(App.SharedServices.ConnectionString)

        ' A line with the description DESCUENTO PARCIAL is treated as a discount, not as a
        ' product, so it is kept out of the item list.
        item.lItemsTrans = itemsTrans.Where(Function(z) z.Descrip1 <> "DESCUENTO PARCIAL").ToList


        Dim descuentoParcial As Decimal = If(itemsTrans.Where(Function(z) z.Descrip1 = "DESCUENTO PARCIAL").FirstOrDefault?.Precio, 0D)

        ' The discount is spread over the items in proportion to their price. For example, a
        ' discount of 20 on items totalling 200 gives 10 percent, so an item priced 50 becomes 45
        ' and its total becomes 45 times its quantity.
        If descuentoParcial > 0 Then

            Dim totalItems = item.lItemsTrans.Sum(Function(x) x.TotalItem)
            Dim porcentaje = descuentoParcial * 100 / totalItems
            item.lItemsTrans.ForEach(Sub(z)
                                         z.Descuento = z.Precio * porcentaje / 100
                                         z.Precio -= z.Descuento
                                         z.TotalItem = z.Precio * z.Cantidad
                                     End Sub)
            item.DescuentosParcial = descuentoParcial

        End If

        ' Only items not marked exempt get a tax line.
        Dim totItem = item.lItemsTrans.Where(Function(z) z.EsExento = 0)


        Dim lItems As New List(Of cTax)

        ' When the header carries tax, each non-exempt item gets one tax line with code 001. The
        ' line's Monto is the item's tax amount, MtoTax is fixed at 7, and the taxable base is the
        ' item total. With no header tax, every item is marked exempt with zero tax instead.
        If oTran.MontoImp > 0 Then
            totItem.ToList.ForEach(Sub(y)
                                       lItems.Add(New cTax With {
                                                           .CodSucu = "",
                                                           .TipoFac = y.TipoFac,
                                                           .NumeroD = y.Numerod,
                                                           .NroLinea = y.NroLinea,
                                                           .CodItem = y.CodItem,
                                                           .CodTaxs = "001",
                                                           .Monto = y.MtoTax,
                                                           .MtoTax = 7,
                                                           .TGravable = y.TotalItem,
                                                           .EsReten = 0,
                                                           .TipoIVA = 1,
                                                           .EsPorct = 1
                                                           })
                                   End Sub)
        Else
            item.lItemsTrans.ForEach(Sub(y)
                                         y.EsExento = 1
                                         y.TipoIVA = 0
                                         y.MtoTax = 0
                                     End Sub)
        End If

        item.lItemsTax = lItems

        Return item

    End Function
    ''' <summary>
    ''' The customer's tax ID is read from the accounting database, and FiscalCatalog then supplies
    ''' the ID type and location fields for that ID. The name is returned blank.
    ''' </summary>
    Public Shared Function getCliente(ByVal sCodClie As String) As cClient
        Dim item As cClient

        App.SharedServices.ConnectionString = String.Format("SELECT RifCliente AS ID3,ID3uno as Nroid3,'' as nomclie,Memo,Direc1,Direc2,telef1,telef2 FROM {0}.Clientes WHERE Codclie='{1}'", _databasecontable, Replace(sCodClie, "'", "''"))
        item = App.SharedServices.ConnectorPrimary.Objeto(Of cClient)(App.SharedServices.ConnectionString)

        Dim cliente = FiscalCatalog.getClienteDatosFiscalesPan(item.ID3)

        With item
            .ID3 = cliente.ID3
            .TipoID3 = cliente.TipoID3
            .TipoCli = cliente.TipoCli
            .EstadoCod = cliente.EstadoCod
            .EstadoDescrip = cliente.EstadoDescrip
            .CiudadCod = cliente.CiudadCod
            .CiudadDescrip = cliente.CiudadDescrip
            .MunicipioCod = cliente.MunicipioCod
            .MunicipioDescrip = cliente.MunicipioDescrip
            .DigitoVerificador = cliente.DigitoVerificador
        End With

        Return item
    End Function
    ''' <summary>
    ''' An empty number means a Z summary for the last number reported by SpoolerQueries. A negative
    ''' value means there is none: the in-progress flag is cleared, a message is shown, and an empty
    ''' list is returned.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As cConfig, oTran As cTransaccion) As List(Of cTransERP)


        Dim sTmpTipo As String = ""
        Dim sTmpNumero As String = ""
        If oTran.Numero.Length = 0 Then
            sTmpTipo = Transaccion.RESUMEN_POR_NUMEROZ

            sTmpNumero = CStr(SpoolerQueries.getUltimoONumero(oConfig))

            If CDbl(sTmpNumero) < 0 Then
                App.FiscalGlobals.enProcesoUltimoNumero = False
                MsgBox("Sin últimos Números", vbOKOnly, "Importante")
                Return New List(Of cTransERP)
            End If

        Else
            sTmpTipo = oTran.Tipo
            sTmpNumero = oTran.Numero
        End If
        Return getTransacciones(sTmpTipo, sTmpNumero, oConfig)
    End Function
    Public Shared Function getTransacciones(sTipo As String, sNumero As String, ByVal oConfig As cConfig) As List(Of cTransERP)
        ' Credential positions 0 to 2 hold the inventory database, the accounting database and the
        ' server. Position 3 is a semicolon-separated list, so a value such as "a;b" sets _imagen
        ' to "a" and _tablas to "b".
        Dim credenciales As List(Of String) = oConfig.oOtraFuenteDatos?.Credenciales
        _databaseinv = credenciales.lGetValue(0)
        _databasecontable = credenciales.lGetValue(1)
        _servidor = credenciales.lGetValue(2)
        Dim tablasCred = oConfig.oOtraFuenteDatos?.Credenciales(3).Split(";"c).ToList
        _imagen = tablasCred.lGetValue(0)
        _tablas = tablasCred.lGetValue(1)
        ' All entries of that list, not only the first two, go into the first filter condition.
        Dim condTiposFac As String = tablasCred.ToArray.ArrayToWhereIN()
        Dim condNumeros As String = ""
        ' Fiscal and non-fiscal reads match the Fiscal column against their own list entry. A Z
        ' read selects the summary rows of that report number.
        Select Case sTipo
            Case Transaccion.FISCAL
                condNumeros =
                            String.Format("Fiscal like '%{0}%' COLLATE Latin1_General_CI_AS AND NumeroD='{1}'", _imagen, Replace(sNumero, "'", "''"))
            Case Transaccion.NO_FISCAL
                condNumeros = String.Format("Fiscal like '%{0}%' COLLATE Latin1_General_CI_AS AND NumeroD='{1}'", _tablas, Replace(sNumero, "'", "''"))
            Case Transaccion.RESUMEN_POR_NUMEROZ
                condNumeros = String.Format("R_reporte='{0}' and Resumen=1", Replace(sNumero, "'", "''"))
        End Select

        App.SharedServices.ConnectionString = String.Format("SELECT TipoFac,Numerod,Fecha,mtoNeto as TotalNeto,mtotot as Total,tottax as Impuesto,' ' as CodClie from {0}.TransaccionEnc where {1} COLLATE Latin1_General_CI_AS AND {2}", _databaseinv, condTiposFac, condNumeros)
        Return App.SharedServices.ConnectorPrimary.Listas(Of cTransERP)(App.SharedServices.ConnectionString)
    End Function
    ''' <summary>
    ''' Opens a connection to the given database with the shared server, user and password, then
    ''' runs a trivial query. It returns that query's result, or False when the connection fails.
    ''' </summary>
    Public Shared Function ActualizarTablas(ByVal sDB As String) As Boolean
        Dim cnx As New Conectar

        Dim params As cParametrosConexion = cnx.Conexion(App.SharedServices.ConnectionParameters.server, sDB, App.SharedServices.ConnectionParameters.user, App.SharedServices.ConnectionParameters.pass)
        If cnx.Conectado Then


            App.SharedServices.ConnectionString = "Select 1"
            Return cnx.Ejecutar(App.SharedServices.ConnectionString)
        Else
            Return False
        End If

    End Function

    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        Dim oTran = oTF.oTransERP
        Dim tran As New cTransERP
        Dim items As cTransERP
        Dim cli As cClient
        ' When no header matches, an empty sale is returned and no customer or item queries are
        ' run.
        tran = getTransacciones(oTran.TipoFac, oTran.NumeroD, oTF.oConfig).FirstOrDefault
        If tran Is Nothing Then Return SELBERIX.EmptySale()
        ' The customer code comes from the incoming transaction, because the header query returns
        ' CodClie as a blank.
        cli = getCliente(oTran.CodClie)
        items = getItems(tran)
        tran.oClient = cli
        tran.DescuentosParcial = items.DescuentosParcial
        tran.lItemsTrans = items.lItemsTrans
        tran.lItemsTax = items.lItemsTax
        ' Documents of type D get a reference object with an empty HaciendaRespuesta.
        If tran.TipoFac = "D" Then
            tran.oReferencia = New cReferencia
            tran.oReferencia.HaciendaRespuesta = ""
        End If
        Return tran
    End Function


End Class
