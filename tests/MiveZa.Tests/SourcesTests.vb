Imports System.IO
Imports CydeTra
Imports Xunit

''' <summary>
''' Documents read from the other data sources (UsarOtraFuenteDatos): ADHibrid.getHDoc lists the pending documents of
''' the configured source, SELBERIX.getObtenerDatos maps one into the cCydeTra and SELBERIX.putTransaccion writes the
''' result back, each source on its stand-in.
''' </summary>
Public Class SourcesTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own empty folder under the temp path, with a fresh GUID in its name. The
    ''' workbooks, text files, databases and connection files below all live there, so runs never
    ''' share files.
    ''' </summary>
    Private ReadOnly _dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sources-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>
    ''' Deletes the folder recursively when the test finishes, along with every file a test or an
    ''' adapter wrote into it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' The credentials go into the source's list in the order given, and each source reads them by
    ''' position. UsarOtraFuenteDatos is set so reading goes through the configured FuenteDatos.
    ''' </summary>
    Private Shared Function Config(fuente As String, ParamArray credenciales As String()) As cConfig
        Return New cConfig With {.CodPais = "PAN", .UsarOtraFuenteDatos = True,
            .oOtraFuenteDatos = New cOtraFuenteDatos With {.FuenteDatos = fuente, .Credenciales = credenciales.ToList()}}
    End Function

    ''' <summary>getHDoc, then getObtenerDatos on the first listed document.</summary>
    Private Shared Function ReadFirst(c As cConfig, ByRef listed As List(Of cTransERP), Optional t As cTransaccion = Nothing) As cCydeTra
        ' A missing filter becomes an empty cTransaccion, so getHDoc lists every pending document
        ' of the source.
        listed = ADHibrid.getHDoc(c, If(t, New cTransaccion))
        ' Fails the test here, rather than with an index error on listed(0), when the source lists
        ' nothing.
        Assert.NotEmpty(listed)
        ' Only the first listed entry is mapped; tests that filter by number expect that entry to
        ' be their document.
        Return SELBERIX.getObtenerDatos(New cCydeTra With {.oConfig = c, .oTransERP = listed(0)})
    End Function

    ''' <summary>EXPAN: the document's header and lines come from the two sheets of its spreadsheet, adjusted.</summary>
    <Fact>
    Public Sub ExpanReadsTheDocumentOfTheSpreadsheet()
        Dim sLibro = Path.Combine(_dir, "expan.xlsx")
        Using wb As New ClosedXML.Excel.XLWorkbook()
            ' Each tuple holds the header row and the data row of one sheet. Item 0 of the header
            ' array is the sheet name from the embedded strings, and the empty item 0 of the data
            ' array keeps both arrays on the same indexes.
            For Each h In {({App.EmbeddedStrings.ReadString(111793), "Tipo", "Numero", "DescripCli", "IDCli"}, {"", "FA", "7", "CLIENTE HOJA", "8-1-2"}),
                           ({App.EmbeddedStrings.ReadString(111776), "Tipo", "Numero", "CodItem", "Cantidad", "Precio"}, {"", "FA", "7", "A1", "2", "10"})}
                ' The sheet is named by item 0, which is why the loop below starts at 1.
                Dim ws = wb.AddWorksheet(h.Item1(0))
                ' Array index i becomes column i, so row 1 holds the headers and row 2 the values
                ' under them.
                For i = 1 To h.Item1.Length - 1
                    ws.Cell(1, i).Value = h.Item1(i)
                    ws.Cell(2, i).Value = h.Item2(i)
                Next
            Next
            ' The workbook must be on disk before getObtenerDatos opens it by path.
            wb.SaveAs(sLibro)
        End Using
        ' Descrip carries the workbook path, and TipoFac and NumeroD pick the row out of both
        ' sheets.
        Dim oTF = SELBERIX.getObtenerDatos(New cCydeTra With {.oConfig = Config("ADAPIEXPAN"), .oTransERP = New cTransERP With {.Descrip = sLibro, .TipoFac = "FA", .NumeroD = "7"}})
        Dim tr = oTF.oTransERP
        ' The number "7" comes back left-padded to ten digits, and the single line totals Cantidad
        ' 2 times Precio 10 = 20.
        Assert.Equal(("0000000007", "CLIENTE HOJA", 20D), (tr.NumeroD, tr.Descrip, Assert.Single(tr.lItemsTrans).TotalItem))
    End Sub

    ''' <summary>APPAN: the pipe-separated files of the source folder; the answer goes to Procesados next to the file.</summary>
    <Fact>
    Public Sub AppanReadsTheFolderFileAndMovesItWithItsAnswer()
        ' The out folder is not created here; the assertions below expect the answer under
        ' out/Procesados.
        Dim inDir = Directory.CreateDirectory(Path.Combine(_dir, "in")).FullName
        Dim outDir = Path.Combine(_dir, "out")
        ' The first line is the pipe-separated header and each later line is an item. The items
        ' are 2 at 10.50 and 1 at 5.
        File.WriteAllLines(Path.Combine(inDir, "FG0042.txt"), {
            "FG|42|14/12/2026|14/12/2026|CLIENTE UNO|8-123-456|8-123-456|CALLE 1|c@x.pa|555|CALLE 1|NOTA|OC1|0|0|F0041|14/12/2026|AUT1|||C01|0|10|0|20|5|1",
            "A1|ARTICULO UNO|D10|R1|2|10.50|0|x|1|UND",
            "A2|ARTICULO DOS|D10|R2|1|5|0|x|0|UND"})
        ' This file lacks the FG prefix given in the credentials, so it must not be listed;
        ' Assert.Single below checks that.
        File.WriteAllText(Path.Combine(inDir, "XX0001.txt"), "not a document of the credit-note pattern")
        ' Credentials here are the input folder, the output folder and the file-name prefix.
        Dim c = Config("APPAN", inDir, outDir, "FG")
        Dim listed As List(Of cTransERP) = Nothing
        Dim oTF = ReadFirst(c, listed)

        ' For this source the listed NumeroD is the file name, not the document number.
        Assert.Equal("FG0042.txt", Assert.Single(listed).NumeroD)
        Dim tr = oTF.oTransERP
        ' The number 42 from the header is padded to ten digits. CodClie is the C01 field, and the
        ' client name comes from the header.
        Assert.Equal(("F", "0000000042", "C01", "CLIENTE UNO"), (tr.TipoFac, tr.NumeroD, tr.CodClie, tr.oClient.Descrip))
        ' Item order follows the file's line order.
        Assert.Equal({"A1", "A2"}, tr.lItemsTrans.Select(Function(i) i.CodItem))
        Assert.Equal(7D, Assert.Single(tr.lItemsTax).MtoTax)
        ' The reference number is the F0041 field of the header.
        Assert.Equal("F0041", tr.oReferencia.NumeroD)
        Assert.Equal((20D, 36D), (tr.CancelT, tr.Contado))

        ' putTransaccion writes these two answers back into the answer file.
        oTF.oRespProv = New cRespProv With {.HaciendaRespuesta = "H1", .ProveedorRespuesta = "P1"}
        Assert.True(SELBERIX.putTransaccion(oTF))
        ' The answer file is the source name plus .RES, and its text is the padded number, then
        ' the Hacienda answer, then the provider answer, separated by pipes.
        Assert.Equal("0000000042|H1|P1", File.ReadAllText(Path.Combine(outDir, "Procesados", "FG0042.txt.RES")).Trim())
        Assert.True(File.Exists(Path.Combine(outDir, "Procesados", "FG0042.txt")))
        ' The source file is moved rather than copied, so it is gone from the input folder.
        Assert.False(File.Exists(Path.Combine(inDir, "FG0042.txt")))
    End Sub

    ''' <summary>API_QBD: the QuickBooks Desktop company file behind the request-processor stand-in (stubs/QBXMLRP2Lib).</summary>
    <Fact>
    Public Sub QbdReadsTheInvoiceOfTheCompanyFile()
        Dim company = Path.Combine(_dir, "company.xml")
        File.WriteAllText(company, "<Company>
            <CustomerRet><ListID>80-1</ListID><FullName>CLIENTE QBD</FullName><Phone>555</Phone><Fax>RUC.8-1-2.33</Fax></CustomerRet>
            <InvoiceRet><TxnID>T1</TxnID><TxnNumber>7</TxnNumber><CustomerRef><ListID>80-1</ListID><FullName>CLIENTE QBD</FullName></CustomerRef>
              <TxnDate>2026-12-14</TxnDate><RefNumber>1001</RefNumber><Subtotal>35.00</Subtotal><SalesTaxPercentage>7</SalesTaxPercentage>
              <SalesTaxTotal>2.10</SalesTaxTotal><ItemSalesTaxRef><FullName>ITBMS</FullName></ItemSalesTaxRef>
              <InvoiceLineRet><ItemRef><ListID>I-1</ListID></ItemRef><Desc>SERVICIO</Desc><Quantity>3</Quantity><Rate>10</Rate><Amount>30</Amount><SalesTaxCodeRef><FullName>Tax</FullName></SalesTaxCodeRef></InvoiceLineRet>
              <InvoiceLineRet><ItemRef><ListID>I-1</ListID></ItemRef><Desc>EXENTO</Desc><Quantity>1</Quantity><Rate>5</Rate><Amount>5</Amount><SalesTaxCodeRef><FullName>Non</FullName></SalesTaxCodeRef></InvoiceLineRet>
            </InvoiceRet>
            <InvoiceRet><TxnNumber>8</TxnNumber><CustomerRef><ListID>80-1</ListID></CustomerRef><TxnDate>2026-12-14</TxnDate><RefNumber>1002</RefNumber><Subtotal>1</Subtotal><SalesTaxTotal>0</SalesTaxTotal></InvoiceRet>
            <ItemServiceRet><ListID>I-1</ListID><Name>SERVICIO</Name></ItemServiceRet>
          </Company>")
        Dim listed As List(Of cTransERP) = Nothing
        ' The filter type F and number 1001 keep invoice 1002 out of the list.
        Dim oTF = ReadFirst(Config("API_QBD", company, "2024"), listed, New cTransaccion With {.Tipo = "F", .Numero = "1001"})

        ' MtoTotal is Subtotal 35.00 plus SalesTaxTotal 2.10 = 37.1, and CodClie is the customer's
        ' ListID.
        Assert.Equal(("1001", "80-1", 37.1D), (Assert.Single(listed).NumeroD, listed(0).CodClie, listed(0).MtoTotal))
        Dim tr = oTF.oTransERP
        Assert.Equal(("F", "1001", "CLIENTE QBD", "555"), (tr.TipoFac, tr.NumeroD, tr.oClient.Descrip, tr.oClient.Telef))
        Dim item = tr.lItemsTrans(0)
        Assert.Equal(("I-1", 3D, 10D), (item.CodItem, item.Cantidad, item.Precio))
        ' The line of code Tax is the taxed one, the line of code Non the exempt one.
        Assert.Equal({0S, 1S}, tr.lItemsTrans.Select(Function(i) i.EsExento))
        Assert.Equal((1, 2.1D), (Assert.Single(tr.lItemsTax).NroLinea, tr.lItemsTax(0).Monto))
    End Sub

    ''' <summary>The SQLite stand-in of the SAPSQL database (stubs/ErpDatabase/sapsql_schema.sql) behind CNXVMAX.UDL, with the given rows.</summary>
    Private Function SapSqlDatabase(rows As String) As TalteRex.Conectar
        ' Climbs five folders up from the test binaries' base directory to reach the repository
        ' root, where the schema scripts are.
        Dim repo = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        ' Writes a UDL file whose provider line selects SQLite, with the database file sap.db.
        File.WriteAllText(Path.Combine(_dir, "CNXVMAX.UDL"), "[oledb]" & vbCrLf & "Provider=SQLite;Data Source=sap.db" & vbCrLf)
        Dim cnx As New TalteRex.Conectar
        cnx.Conexion(Path.Combine(_dir, "CNXVMAX.UDL"))
        ' Runs the schema script and the given rows in one Ejecutar call; a negative result means
        ' the script failed.
        Assert.True(cnx.Ejecutar(File.ReadAllText(Path.Combine(repo, "stubs", "ErpDatabase", "sapsql_schema.sql")) & rows) >= 0)
        ' Returns the open connection so the caller can check, after the adapter has run, what it
        ' wrote.
        Return cnx
    End Function

    ''' <summary>SAPSQL: the SQLite stand-in of its database (stubs/ErpDatabase/sapsql_schema.sql) behind CNXVMAX.UDL.</summary>
    <Fact>
    Public Sub SapSqlReadsThePendingDocumentAndWritesItsAnswer()
        ' Row 4 already has a FechaRespDoc and row 5 has none, so only F5 is pending. F5 has a
        ' taxed line of 2 x 10 and an exempt line of 9.7.
        Dim cnx = SapSqlDatabase(
            "INSERT INTO DACABE (NroUnico, CodUsua, TipoFac, NumeroD, FechaE, CodClie, MtoTotal, Contado, CancelE, FechaRespDoc) VALUES
               (4, 'CAJA1', 'F', 'F4', '2026-12-13', 'C1', 1, 1, 1, '2026-12-13'), (5, 'CAJA1', 'F', 'F5', '2026-12-14', 'C1', 31.7, 31.7, 31.7, NULL);
             INSERT INTO DADETA VALUES (5, 'CAJA1', 1, 'A1', 'ARTICULO', 2, 10, 20, 'S', 0), (5, 'CAJA1', 2, 'A2', 'EXENTO', 1, 9.7, 9.7, '', 1);
             INSERT INTO DACLIE VALUES ('C1', 'GOBIERNO', '8-1-2', 4, 'CALLE', 'CIUDAD', '555', 'g@x.pa');")
        ' The global base directory is saved and pointed at the temp folder, where CNXVMAX.UDL was
        ' written. The Finally block restores it so later tests see the original.
        Dim baseDir = App.FiscalGlobals.BaseDirectory
        App.FiscalGlobals.BaseDirectory = _dir
        Try
            Dim listed As List(Of cTransERP) = Nothing
            Dim oTF = ReadFirst(Config("SAPSQL"), listed)
            Assert.Equal("F5", Assert.Single(listed).NumeroD)
            Dim tr = oTF.oTransERP
            ' Direc1 joins the client's city and street columns in that order, and CancelE is the
            ' header's 31.7.
            Assert.Equal(("F5", 2, "CIUDAD CALLE", 31.7D), (tr.NumeroD, tr.oClient.TipoCli, tr.oClient.Direc1, tr.CancelE))
            Assert.Equal(2, tr.lItemsTrans.Count)
            ' Only the taxed line produces a tax entry; the exempt line adds none.
            Assert.Equal((10D, 2), (Assert.Single(tr.lItemsTax).MtoTax, tr.lItemsTax(0).TipoIVA))

            ' The XML and transaction payloads are set to empty strings.
            oTF.oRespProv = New cRespProv With {.HaciendaRespuesta = "H5", .ProveedorRespuesta = "P5", .XMLBase64Bytes = "", .TransBase64Bytes = ""}
            Assert.True(SELBERIX.putTransaccion(oTF))
            ' The answer lands on row 5, and that row now has a FechaRespDoc.
            Assert.Equal("H5", cnx.Tabla("SELECT HaciendaRespuesta FROM DACABE WHERE FechaRespDoc IS NOT NULL AND NroUnico = 5").Rows(0)(0))
            ' With the response date now set, the same source lists no pending documents.
            Assert.Empty(ADHibrid.getHDoc(Config("SAPSQL"), New cTransaccion))
        Finally
            App.FiscalGlobals.BaseDirectory = baseDir
        End Try
    End Sub

    ''' <summary>
    ''' SAPSQL: a final consumer's document keeps the name it was made out to, and a document the header query does not
    ''' find gives an empty sale.
    ''' </summary>
    <Fact>
    Public Sub SapSqlKeepsTheNameOnAFinalConsumersDocument()
        ' The header's Descrip is JUAN PEREZ while the client row's name is CONSUMIDOR FINAL, so
        ' the assertion shows which of the two wins.
        SapSqlDatabase(
            "INSERT INTO DACABE (NroUnico, CodUsua, TipoFac, NumeroD, FechaE, CodClie, Descrip, MtoTotal, Contado, CancelE) VALUES
               (6, 'CAJA1', 'F', 'F6', '2026-12-14', 'C2', 'JUAN PEREZ', 1, 1, 1);
             INSERT INTO DADETA VALUES (6, 'CAJA1', 1, 'A1', 'ARTICULO', 1, 1, 1, '', 1);
             INSERT INTO DACLIE VALUES ('C2', 'CONSUMIDOR FINAL', 'V-1', 1, '', '', '', '');")
        ' Same base-directory swap as the previous test, restored in Finally.
        Dim baseDir = App.FiscalGlobals.BaseDirectory
        App.FiscalGlobals.BaseDirectory = _dir
        Try
            Dim listed As List(Of cTransERP) = Nothing
            Dim oTF = ReadFirst(Config("SAPSQL"), listed)
            ' TipoCli comes back 0, and Descrip keeps the header's name rather than the client's.
            Assert.Equal((0, "JUAN PEREZ"), (oTF.oTransERP.oClient.TipoCli, oTF.oTransERP.Descrip))
            ' NroUnico 99 has no DACABE row, so ObtenerDatos is called directly with an unknown
            ' key.
            Dim missing = ADSAPSQL.ObtenerDatos(New cCydeTra With {.oConfig = Config("SAPSQL"), .oTransERP = New cTransERP With {.NroUnico = 99, .CodUsua = "CAJA1"}})
            ' The result is an empty sale, not an exception: an empty NumeroD and no lines.
            Assert.Equal("", missing.NumeroD)
            Assert.Empty(missing.lItemsTrans)
        Finally
            App.FiscalGlobals.BaseDirectory = baseDir
        End Try
    End Sub

    ''' <summary>
    ''' API_QBO: QBOToTran maps the invoice with its customer; a group's discount child is its sibling's discount, and a
    ''' tax code missing from the list leaves the line exempt.
    ''' </summary>
    <Fact>
    Public Sub QboMapsTheInvoiceWithItsCustomerGroupDiscountAndUnlistedTaxCode()
        ' The group line G1 has amount 30 and two children: B1 at 20 x 2, and D1 at -5 x 1. The
        ' TaxCode and TaxRate lists are empty.
        Dim r = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ADAPIQBO.cTranResponse)("{
            ""Invoice"": {""Id"": ""9"", ""DocNumber"": ""1001"", ""MetaData"": {""CreateTime"": ""2026-12-14T10:00:00""}, ""TotalAmt"": 60,
              ""TxnTaxDetail"": {""TotalTax"": 1}, ""CustomerRef"": {""value"": ""80"", ""name"": ""CLIENTE QBO""},
              ""Line"": [
                {""Id"": ""1"", ""DetailType"": ""SalesItemLineDetail"", ""SalesItemLineDetail"": {""ItemRef"": {""value"": ""A1"", ""name"": ""A1""}, ""UnitPrice"": 10, ""Qty"": 3, ""TaxCodeRef"": {""value"": ""TAX""}}},
                {""Id"": ""2"", ""DetailType"": ""GroupLineDetail"", ""Amount"": 30, ""GroupLineDetail"": {""GroupItemRef"": {""value"": ""G1"", ""name"": ""G1""}, ""Line"": [
                  {""Id"": ""3"", ""DetailType"": ""SalesItemLineDetail"", ""SalesItemLineDetail"": {""ItemRef"": {""value"": ""B1"", ""name"": ""B1""}, ""UnitPrice"": 20, ""Qty"": 2}},
                  {""Id"": ""4"", ""DetailType"": ""SalesItemLineDetail"", ""SalesItemLineDetail"": {""ItemRef"": {""value"": ""D1"", ""name"": ""Descuento""}, ""UnitPrice"": -5, ""Qty"": 1}}]}}]},
            ""Cliente"": {""Customer"": {""Id"": ""80"", ""DisplayName"": ""CLIENTE QBO""}}, ""TaxCode"": [], ""TaxRate"": []}")
        ' The first argument is the document type given to the mapped transaction.
        Dim tr = ADAPIQBO.QBOToTran("F", r)
        Assert.Equal(("80", "CLIENTE QBO"), (tr.oClient.CodClie, tr.oClient.Descrip))
        ' D1 produces no line of its own. Its -5 becomes B1's Descuento, and B1 is priced at 15;
        ' G1 keeps its amount of 30 as its price.
        Assert.Equal({"A1 10 0", "G1 30 0", "B1 15 -5"}, tr.lItemsTrans.Select(Function(i) $"{i.CodItem} {i.Precio:0.##} {i.Descuento:0.##}"))
        ' With the TAX code absent from the empty TaxCode list, no tax entries are made.
        Assert.Empty(tr.lItemsTax)
    End Sub

    ''' <summary>
    ''' ODOO: OdooToTrans prices a line of quantity 0 at its unit price, takes factor 1 when the currency has no rate, and
    ''' reads Odoo's false for an empty address, mail or phone as empty.
    ''' </summary>
    <Fact>
    Public Sub OdooMapsAZeroQuantityLineAMissingRateAndEmptyContactFields()
        ' The first line has quantity 0 with price_unit 10 and subtotal 0. The currency rate is 0,
        ' and the partner's street, street2, email and phone are JSON false.
        Dim oTr = Newtonsoft.Json.JsonConvert.DeserializeObject(Of SELBERIXOdoo.cAccount_Move)("{
            ""id"": 7, ""name"": ""FAC/7"", ""move_type"": ""out_invoice"", ""narration"": """", ""partner_id"": [1, ""CLIENTE""], ""user_id"": [2, ""CAJA""],
            ""lMove"": [{""quantity"": 0, ""price_unit"": 10, ""price_subtotal"": 0, ""price_total"": 0, ""product_id"": [5, ""SERVICIO""], ""tax_ids"": []},
                      {""quantity"": 2, ""price_unit"": 10, ""price_subtotal"": 20, ""price_total"": 20, ""product_id"": [6, ""ARTICULO""], ""tax_ids"": []}],
            ""lProd"": [], ""lTax"": [], ""oPayVEN"": {""currency"": {""name"": ""VES"", ""rate"": 0}, ""payments"": []},
            ""oPartner"": {""id"": 1, ""vat"": ""J1"", ""name"": ""CLIENTE"", ""street"": false, ""street2"": false, ""email"": false, ""phone"": false}}")
        ' The second argument is the country code.
        Dim tr = SELBERIXOdoo.OdooToTrans(oTr, "VE")
        ' The quantity-0 line takes its price_unit of 10. The second line is 20 / 2 = 10.
        Assert.Equal({10D, 10D}, tr.lItemsTrans.Select(Function(i) i.Precio))
        ' A rate of 0 gives factor 1 instead of a division by zero.
        Assert.Equal(1D, tr.Factor)
        ' Each JSON false comes back as an empty string.
        Assert.Equal(("", "", ""), (tr.oClient.Direc1, tr.oClient.Email, tr.oClient.Telef))
    End Sub

    ''' <summary>ZOHO: a fractional tax rate is read whole, on the items and on the invoice lines.</summary>
    <Fact>
    Public Sub ZohoReadsFractionalTaxRates()
        ' 0.5 must stay 0.5 in both fields, not be cut to 0.
        Dim item = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ZohoApi.cItem)("{""tax_percentage"": 0.5, ""purchase_tax_percentage"": 0.5}")
        Assert.Equal((0.5D, 0.5D), (item.tax_percentage, item.purchase_tax_percentage))
        ' The same holds for a line item's tax_percentage.
        Assert.Equal(0.5D, Newtonsoft.Json.JsonConvert.DeserializeObject(Of ZohoApi.cLine_Items)("{""tax_percentage"": 0.5}").tax_percentage)
    End Sub

    ''' <summary>
    ''' MASTERCONT: its Firebird database (DF_VENTA, and the s/sOrden/sReserva line tables its given SQL names), made
    ''' with Debian's Firebird 3 (isql-fb, embedded) and served on localhost:3051, where the adapter connects.
    ''' </summary>
    <Fact>
    Public Sub MasterContReadsTheDocumentFromFirebird()
        ' The database file lives in the temp folder, and its path is also passed as a credential
        ' below.
        Dim db = Path.Combine(_dir, "mc.fdb")
        ' Column list shared by the three line tables. It includes the closing parenthesis and
        ' semicolon, so each interpolation completes one CREATE TABLE.
        Dim tbl = "numerounicoi INTEGER, numerounico INTEGER, numeroD VARCHAR(20));"
        File.WriteAllText(Path.Combine(_dir, "mk.sql"), $"CREATE DATABASE '{db}' USER 'SYSDBA' DEFAULT CHARACTER SET UTF8;
            CREATE OR ALTER USER MCUSER PASSWORD 'mcpass';
            CREATE TABLE DF_VENTA (iD3 INTEGER, ID3Fac VARCHAR(20), TipoFac VARCHAR(20), NumeroD VARCHAR(20), NumeroR VARCHAR(20),
              FechaE TIMESTAMP, Descrip VARCHAR(60), CodClie VARCHAR(20), Monto NUMERIC(18,2), MontoItems NUMERIC(18,2),
              MontoImp NUMERIC(18,2), MtoTotal NUMERIC(18,2), Descuentos NUMERIC(18,2), TGravable NUMERIC(18,2), TExento NUMERIC(18,2),
              Incluido1 NUMERIC(18,2), Incluido2 NUMERIC(18,2), Incluido3 NUMERIC(18,2), Contado NUMERIC(18,2), CancelE NUMERIC(18,2),
              Credito NUMERIC(18,2), Nota001 VARCHAR(60), Nota002 VARCHAR(60), Nota003 VARCHAR(60), Nota004 VARCHAR(60), Nota005 VARCHAR(60),
              Nota006 VARCHAR(60), Nota007 VARCHAR(60), Nota008 VARCHAR(60), Nota009 VARCHAR(60), Nota010 VARCHAR(60), Direc1 VARCHAR(60),
              CodUsua VARCHAR(20), CodVend VARCHAR(20), Retencion NUMERIC(18,2), Retencion1 NUMERIC(18,2), Retencion2 NUMERIC(18,2),
              Factor NUMERIC(18,4), NroLote VARCHAR(20), Moneda VARCHAR(10), numerounicoi INTEGER);
            CREATE TABLE s ({tbl} CREATE TABLE sOrden ({tbl} CREATE TABLE sReserva ({tbl}
            INSERT INTO DF_VENTA (iD3, TipoFac, NumeroD, FechaE, Descrip, CodClie, Monto, MtoTotal, Factor, Direc1, numerounicoi, Contado, Credito, Retencion, Retencion1, Retencion2)
              VALUES (1, 'Factura', 'FAC0001', '2026-12-14', 'CLIENTE MC', 'MC1', 100, 118, 1, 'AV 1', 11, 118, 0, 0, 0, 0);
            INSERT INTO DF_VENTA (iD3, TipoFac, NumeroD, FechaE, Descrip, CodClie, Monto, MtoTotal, Factor, numerounicoi, Contado, Credito, Retencion, Retencion1, Retencion2)
              VALUES (2, 'Factura', 'FAC0002', '2026-12-14', 'OTRO', 'MC2', 1, 1, 1, 12, 1, 0, 0, 0, 0);
            INSERT INTO DF_VENTA (iD3, TipoFac, NumeroD, FechaE, Descrip, CodClie, Monto, MtoTotal, Factor, numerounicoi, Contado, Credito, Retencion, Retencion1, Retencion2)
              VALUES (3, 'Factura', 'NCE0001', '2026-12-14', 'OTRO', 'MC2', 1, 1, 1, 13, 1, 0, 0, 0, 0);
            COMMIT;
            GRANT ALL ON DF_VENTA TO USER MCUSER; GRANT ALL ON s TO USER MCUSER; COMMIT;")
        ' The embedded engine makes the file before the server starts (the server then holds the security database).
        Using p = Process.Start(New ProcessStartInfo("isql-fb", "-q -i mk.sql") With {.WorkingDirectory = _dir, .UseShellExecute = False})
            ' Waits up to 30 seconds, and requires a zero exit code, before the server is started
            ' on the file.
            Assert.True(p.WaitForExit(30000) AndAlso p.ExitCode = 0)
        End Using
        ' The Firebird client looks up System.Web's HostingEnvironment, which under Mono swaps the process's configuration system
        ' for the web one (no appSettings): the client one is put back for the tests that run after this one.
        Dim cm = Type.GetType("System.Configuration.ConfigurationManager, System.Configuration, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")
        ' Captures the private static ConfigurationSystem before the Firebird client loads, so it
        ' can be put back in Finally.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim clientConfig = cm.GetProperty("ConfigurationSystem", flags).GetValue(Nothing)
        ' Starts the server on port 3051, the port the adapter connects to.
        Using server = Process.Start(New ProcessStartInfo("/usr/sbin/firebird", "-p 3051") With {.UseShellExecute = False})
            Try
                ' Gives the server time to start listening before the first connection.
                Threading.Thread.Sleep(1500)
                Dim listed As List(Of cTransERP) = Nothing
                ' Credentials are user, password and database path. Numero 11 matches numerounicoi
                ' 11, which is FAC0001.
                Dim oTF = ReadFirst(Config("MASTERCONT", "MCUSER", "mcpass", db), listed, New cTransaccion With {.Numero = "11"})
                Assert.Equal("FAC0001", Assert.Single(listed).NumeroD)
                Dim tr = oTF.oTransERP
                Assert.Equal(("FAC0001", "MC1", 118D, "CLIENTE MC", "AV 1"), (tr.NumeroD, tr.CodClie, tr.MtoTotal, tr.oClient.Descrip, tr.oClient.Direc1))
                ' A credit note whose referenced row isn't read (its message box is answered) keeps the reference it was given.
                Using ScreensTests.Watch(Of Windows.Forms.Form)(Nothing)
                    ' Numero 13 selects NCE0001, and its reference NumeroD comes back empty.
                    Dim nc = ReadFirst(Config("MASTERCONT", "MCUSER", "mcpass", db), listed, New cTransaccion With {.Numero = "13"}).oTransERP
                    Assert.Equal(("NCE0001", ""), (nc.NumeroD, nc.oReferencia.NumeroD))
                End Using
            Finally
                ' The server is killed even when an assertion fails, so no process keeps the port
                ' or the file open.
                server.Kill()
                ' Puts back the configuration system captured before the client was used.
                cm.GetMethod("ChangeConfigurationSystem", flags).Invoke(Nothing, {clientConfig})
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' SAGE_ODBC: the Sage 50 database (stubs/ErpDatabase/sage50_schema.sql) as a SQLite file behind the DSN of an odbc.ini
    ''' (unixODBC, SQLite3 driver); the spooler's own database (erp_schema.sql) gives the last number and keeps the audit copy.
    ''' </summary>
    <Fact>
    Public Sub SageOdbcReadsThePendingInvoiceAndWritesItsAnswer()
        Dim repo = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        ' Points the primary connector at erp.db through the standard UDL file name, and stores
        ' the connection parameters the connector returns.
        File.WriteAllText(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL), "[oledb]" & vbCrLf & "Provider=SQLite;Data Source=erp.db" & vbCrLf)
        App.SharedServices.ConnectionParameters = App.SharedServices.ConnectorPrimary.Conexion(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL))
        ' SAFACT holds number 41 for branch 00001. Of the three journal headers, only PostOrder 42
        ' is expected to be listed.
        Assert.True(App.SharedServices.ConnectorPrimary.Ejecutar(File.ReadAllText(Path.Combine(repo, "stubs", "ErpDatabase", "erp_schema.sql")) &
            "INSERT INTO SAFACT (NroUnico, CodSucu, TipoFac, NumeroD) VALUES (1, '00001', 'FA', '41');") >= 0)
        File.WriteAllText(Path.Combine(_dir, "SAGE.UDL"), "[oledb]" & vbCrLf & "Provider=SQLite;Data Source=sage.db" & vbCrLf)
        Dim sage As New TalteRex.Conectar
        sage.Conexion(Path.Combine(_dir, "SAGE.UDL"))
        ' PostOrder 42 is the invoice: an item row of -30, a tax row of -4.5, and MainAmount 34.5.
        ' PostOrder 43 is a payment row of 34.5 linked to 42.
        Assert.True(sage.Ejecutar(File.ReadAllText(Path.Combine(repo, "stubs", "ErpDatabase", "sage50_schema.sql")) &
            "INSERT INTO JrnlHdr (PostOrder, JournalEx, CustVendId, Reference, TransactionDate, MainAmount) VALUES (41, 8, 1, 'FA0041', date('now'), 5);
             INSERT INTO JrnlHdr (PostOrder, JournalEx, CustVendId, Reference, SalesTaxCode, TransactionDate, DateDue, EmpRecordNumber, ShipToName, ShipToAddress1, MainAmount)
               VALUES (42, 8, 1, 'FA0042', 'IVA16', date('now'), date('now'), 3, 'CLIENTE SAGE', 'AV LARA', 34.5);
             INSERT INTO JrnlHdr (PostOrder, JournalEx, CustVendId, Reference, TransactionDate, MainAmount, PaymentMethod) VALUES (43, 1, 1, 'R43', date('now'), 34.5, 'EFECTIVO');
             INSERT INTO JrnlRow (PostOrder, RowNumber, ItemRecordNumber, RowDescription, Quantity, UnitCost, Amount, RowType, DistNumber, LinkToAnotherTrx) VALUES
               (42, 1, 7, 'TORNILLO', 3, 10, -30, 0, 1, 0), (42, 2, 0, 'IVA', 0, 0, -4.5, 5, 2, 0), (43, 1, 0, 'PAGO', 0, 0, 34.5, 0, 1, 42);
             INSERT INTO Customers (CustomerRecordNumber, CustomerID, Customer_Bill_Name, CustomField1, CustomField2, CustomField3) VALUES (1, 'C001', 'CLIENTE SAGE SA', 'J', '12345678', '9');
             INSERT INTO LineItem (ItemRecordNumber, ItemID, CustomField4, StockingUM) VALUES (7, 'TOR-7', 'LOTE 9', 'UND');
             INSERT INTO Employee VALUES (3, 'V01', 'VENDEDOR UNO');") >= 0)
        ' Declares the SAGE50 DSN with the SQLite3 driver on sage.db.
        File.WriteAllText(Path.Combine(_dir, "odbc.ini"), $"[SAGE50]{vbLf}Driver=SQLite3{vbLf}Database={Path.Combine(_dir, "sage.db")}{vbLf}")
        ' ODBCINI makes the ODBC driver manager read the DSN from this file instead of the system
        ' one.
        Environment.SetEnvironmentVariable("ODBCINI", Path.Combine(_dir, "odbc.ini"))
        Dim baseDir = App.FiscalGlobals.BaseDirectory
        App.FiscalGlobals.BaseDirectory = _dir
        Try
            ' Credenciales: DSN, ODBC user, client/item custom-field positions, invoice prefix, number from the reference.
            Dim c = Config("SAGE_ODBC", "SAGE50", "", "123400", "", "N")
            ' CodSucu matches the branch of the SAFACT row.
            c.CodSucu = "00001"
            Dim listed As List(Of cTransERP) = Nothing
            Dim oTF = ReadFirst(c, listed)
            ' ONumero carries the PostOrder and NumeroD the Reference.
            Assert.Equal(("42", "FA0042"), (Assert.Single(listed).ONumero, listed(0).NumeroD))
            Dim tr = oTF.oTransERP
            ' MontoImp is the tax row's -4.5 with its sign flipped. CancelT equals the 34.5 of the
            ' payment linked to 42.
            Assert.Equal(("FA", "12345678", 3, 4.5D, 34.5D), (tr.TipoFac, tr.oClient.ID3, tr.oClient.TipoCli, tr.MontoImp, tr.CancelT))
            Dim item = Assert.Single(tr.lItemsTrans)
            ' Item record 7 resolves to ItemID TOR-7, and its CustomField4 goes to Descrip10.
            ' Quantity 3 and UnitCost 10 become Cantidad and Precio.
            Assert.Equal(("TOR-7", 3D, 10D, "LOTE 9"), (item.CodItem, item.Cantidad, item.Precio, item.Descrip10))
            Assert.Equal(15D, Assert.Single(tr.lItemsTax).MtoTax)

            ' The audit copy of the document, keyed by the ticks written into Notas10.
            Dim audit = Assert.Single(SageOdbcGateway.getGarnoVio_SAGE50Audit(42))
            ' Notas10 joins the reference, the PostOrder and the audit's FechaTick with pipes.
            ' This ties the document to its audit row.
            Assert.Equal($"FA0042|42|{audit.FechaTick}", tr.Notas10)
            Assert.Equal("FA0042", audit.Trans.Reference)
        Finally
            ' Restores the global base directory for the tests that follow.
            App.FiscalGlobals.BaseDirectory = baseDir
        End Try
    End Sub
End Class
