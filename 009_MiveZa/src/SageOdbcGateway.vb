' Reads transactions from an ODBC source and turns them into CydeTra.cTransERP records with items,
' taxes, client data and payments. Each get* query formats a resource SQL template, stores the
' text in SharedServices.ConnectionString and runs it through getODBCtoTable, whose DataTable the
' toLista extension maps onto the nested cSG* row classes. getEncabezados and the date overload of
' getTransacciones build header-only transactions through SAGEToLTrans. ObtenerDatos gathers one
' transaction's details, customer, employee, units, items, payments and tax, records a Base64 JSON
' snapshot, converts it with SAGEToTrans and then runs the age, numbering and save checks. Slots
' of oConfig.oOtraFuenteDatos.Credenciales steer the connection, the invoice prefix filter, field
' mapping and the numbering check.
Imports System.Data.Odbc
Imports System.Text.RegularExpressions
Imports TalteRex
Imports TalteRex.Extensiones
Imports App

''' <summary>
''' Every member is Shared. The nested classes are flat row shapes filled by toLista from query
''' columns, so their property names must match the column names the resource queries return.
''' </summary>
Public Class SageOdbcGateway
    ''' <summary>
    ''' One stored snapshot row. Datos holds the Base64 text that registrarObjetoEnArchivoJson sends
    ''' through putGarnoVio_SAGE50Audit.
    ''' </summary>
    Public Class cGarnoVio_SAGE50Audit
        Public Property PostOrder As Long
        Public Property FechaTick As Long
        Public Property Fecha As Date
        Public Property Datos As String
        ''' <summary>
        ''' Datos is decoded again on every read, so a changed Datos shows up at once. A null or
        ''' empty Datos gives a new empty cSGEncabezado, and text that is not valid Base64 makes
        ''' Convert.FromBase64String throw FormatException.
        ''' </summary>
        Public ReadOnly Property Trans As cSGEncabezado
            Get
                If Not String.IsNullOrEmpty(Datos) Then

                    Dim data As Byte() = Convert.FromBase64String(Datos)
                    Dim s As String = Text.Encoding.UTF8.GetString(data)
                    ' Reverses the encoding in registrarObjetoEnArchivoJson: Base64 to UTF-8
                    ' bytes, bytes to JSON text, then toObj rebuilds the header with its attached
                    ' lists.
                    Return s.toObj(Of cSGEncabezado)

                Else
                    Return New cSGEncabezado
                End If
            End Get

        End Property
    End Class


#Region "SELECT ODBC"

    ''' <summary>
    ''' Looks up a header-shaped row for the given customer id; ObtenerDatos passes the job number
    ''' from getJobs and copies only the two ship-to address lines. FirstOrDefault gives Nothing
    ''' when the query returns no rows.
    ''' </summary>
    Public Shared Function getAddress(iCliente As Integer, oConfig As CydeTra.cConfig) As cSGEncabezado
        SharedServices.ConnectionString = String.Format(My.Resources.getAddress(), iCliente)
        Return CydeTra.Extensiones.Extensiones.toLista(Of cSGEncabezado)(getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig)).FirstOrDefault

    End Function

    ''' <summary>
    ''' Rows for one transaction number. ObtenerDatos keeps only the first one, as oImpuestoSAGE,
    ''' whose absolute Amount becomes MontoImp in SAGEToTrans.
    ''' </summary>
    Public Shared Function getImpuesto(iNumero As Integer, oConfig As CydeTra.cConfig) As List(Of cSGDetalle)
        SharedServices.ConnectionString = String.Format(My.Resources.getImpuesto(), iNumero)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGDetalle)

    End Function

    ''' <summary>
    ''' No return type is declared, so the result is the raw Object in the first cell of the first
    ''' row, and ObtenerDatos converts it to the Integer CustVendId. The query must return at least
    ''' one row, or Rows(0) throws.
    ''' </summary>
    Public Shared Function getJobs(lSGDetalle As List(Of cSGDetalle), oConfig As CydeTra.cConfig)
        ' Uses the highest job number among the detail rows: JobRecordNumber values 0, 12 and 7
        ' give 12. Max on an empty list throws InvalidOperationException, so at least one detail
        ' row is required.
        Dim iNumero As Integer = lSGDetalle.Max(Function(e) e.JobRecordNumber)
        SharedServices.ConnectionString = String.Format(My.Resources.getJobs(), iNumero)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).Rows(0)(0)

    End Function

    ''' <summary>
    ''' Turns payment rows into CydeTra.cPay with the method text as both PagoCod and IntPDescrip
    ''' and a Factor of 1. The result is a new list, empty when the query finds nothing.
    ''' </summary>
    Public Shared Function getPagos(iNumero As Integer, oConfig As CydeTra.cConfig) As List(Of CydeTra.cPay)
        SharedServices.ConnectionString = String.Format(My.Resources.getPagos, iNumero)
        Dim lSGPago As List(Of cSGPago) = getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGPago)
        Dim lPagos As New List(Of CydeTra.cPay)
        If lSGPago.Count > 0 Then
            lSGPago.ForEach(Sub(e As cSGPago)
                                lPagos.Add(New CydeTra.cPay With {
                                           .PagoCod = e.PaymentMethod,
                                           .IntPDescrip = e.PaymentMethod,
                                           .PagoMonto = Math.Abs(e.Amount),
                                           .Factor = 1
                                           })
                            End Sub)
        End If
        Return lPagos
    End Function

    Public Class cSGCompany
        Public Property CompanyName As String
    End Class
    Public Class cSGEmployee
        Public Property EmployeeID As String
        Public Property EmployeeName As String
    End Class

    ''' <summary>
    ''' CustomField1 to CustomField5 are read by position through cDatasgeCliente, and the digits in
    ''' Credenciales(2) decide which field holds which part of the client's identity.
    ''' </summary>
    Public Class cSGCliente
        Public Property CustomerID As String
        Public Property Phone_Number As String
        Public Property Customer_Bill_Name As String
        Public Property CustomField1 As String
        Public Property CustomField2 As String
        Public Property CustomField3 As String
        Public Property CustomField4 As String
        Public Property CustomField5 As String
        Public Property eMail_Address As String
        Public Property CustomerRecordNumber As Integer
        Public Property WEB_Address As String
    End Class

    ''' <summary>
    ''' The scalar properties come from the header query. The list and object properties from
    ''' lDetallesSAGE onward are attached by ObtenerDatos before SAGEToTrans reads them, and all of
    ''' them are carried into the JSON snapshot.
    ''' </summary>
    Public Class cSGEncabezado
        ''' <summary>
        ''' Drives the document type: 8 and 9 in SAGEToLTrans, and 8, 10, 11 and 9 in SAGEToTrans. A
        ''' value of 9 also starts the linked-reference lookup in ObtenerDatos.
        ''' </summary>
        Public Property JournalEx As Integer
        Public Property PostOrder As Integer
        ''' <summary>
        ''' Holds the customer record number from the query, but ObtenerDatos overwrites it with the
        ''' job number when Credenciales(0) equals fieldSage.
        ''' </summary>
        Public Property CustVendId As Integer
        Public Property Reference As String
        Public Property SalesTaxCode As String
        Public Property TransactionDate As Date
        Public Property DateDue As Date
        Public Property Description As String
        Public Property EmpRecordNumber As Integer
        Public Property ShipToName As String
        Public Property ShipToAddress1 As String
        Public Property ShipToAddress2 As String
        Public Property PurchOrder As String
        Public Property Comment As String
        Public Property MainAmount As Decimal
        Public Property lDetallesSAGE As List(Of cSGDetalle)
        Public Property oImpuestoSAGE As cSGDetalle
        Public Property oClieSAGE As cSGCliente
        Public Property lItemsSAGE As List(Of cSGItem)
        Public Property oEmployee As cSGEmployee
        Public Property lUnid As List(Of cUnitMeasure)
        Public Property lPays As List(Of CydeTra.cPay)
    End Class
    ''' <summary>
    ''' SAGEToTrans tells rows apart by their fields: RowType 0 with DistNumber above 0 marks item
    ''' lines, RowType 6 with DistNumber 0 marks freight, and rows with ItemRecordNumber 0 can be
    ''' extra descriptions or per-unit discounts.
    ''' </summary>
    Public Class cSGDetalle
        Public Property RowNumber As Integer
        Public Property ItemRecordNumber As Integer
        Public Property RowDescription As String
        Public Property Quantity As Decimal
        Public Property UnitCost As Decimal
        Public Property Amount As Decimal
        Public Property SalesTaxType As Integer
        Public Property UMGUID As String
        Public Property RowType As Integer
        Public Property DistNumber As Integer
        ''' <summary>
        ''' A value above 0 on the first detail row, together with JournalEx 9, makes ObtenerDatos
        ''' fetch the referenced document through SpoolerQueries.getNroNC.
        ''' </summary>
        Public Property LinkToAnotherTrx As Integer
        Public Property JobRecordNumber As Integer
    End Class

    Public Class cSGPago
        Public Property PostOrder As Integer
        Public Property PaymentMethod As String
        Public Property Amount As Decimal
    End Class

    ''' <summary>
    ''' The query text is used as it stands, with no placeholders filled in.
    ''' </summary>
    Public Shared Function getCompany(oConfig As CydeTra.cConfig) As List(Of cSGCompany)
        SharedServices.ConnectionString = My.Resources.getCompany
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGCompany)
    End Function

    ''' <summary>
    ''' Writes through SharedServices.ConnectorPrimary instead of ODBC and returns its Boolean
    ''' result. sDatos is the Base64 snapshot, so its characters are letters, digits, '+', '/' and
    ''' '='.
    ''' </summary>
    Public Shared Function putGarnoVio_SAGE50Audit(iPostOrden As Long, iTicks As Long, sDatos As String) As Boolean

        SharedServices.ConnectionString = String.Format(My.Resources.putGarnoVio_SAGE50Audit, iPostOrden, iTicks, sDatos)
        Return SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)

    End Function

    ''' <summary>
    ''' Reads every snapshot stored for one post order through ConnectorPrimary.Listas; each row's
    ''' Trans property decodes its header.
    ''' </summary>
    Public Shared Function getGarnoVio_SAGE50Audit(iPostOrden As Long) As List(Of cGarnoVio_SAGE50Audit)
        SharedServices.ConnectionString = String.Format(My.Resources.getGarnoVio_SAGE50Audit, iPostOrden)
        Return SharedServices.ConnectorPrimary.Listas(Of cGarnoVio_SAGE50Audit)(SharedServices.ConnectionString)
    End Function

    Public Shared Function getCliente(iCliente As Integer, oConfig As CydeTra.cConfig) As List(Of cSGCliente)
        SharedServices.ConnectionString = String.Format(My.Resources.getCliente, iCliente)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGCliente)
    End Function

    ''' <summary>
    ''' Example: ids 5 and 9 are joined with the filtroSeparador text and wrapped by the
    ''' filtroEntero template before going into getClientes. Both callers in this class pass only a
    ''' non-empty, distinct list.
    ''' </summary>
    Public Shared Function getClientes(lClientes As List(Of Integer), oConfig As CydeTra.cConfig) As List(Of cSGCliente)
        Dim sLista As String = String.Format(My.Resources.filtroEntero, String.Join(My.Resources.filtroSeparador, lClientes.ToArray))
        SharedServices.ConnectionString = String.Format(My.Resources.getClientes, sLista)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGCliente)
    End Function

    ''' <summary>
    ''' Every ODBC read goes through here. sODBC only names the audit log file; the query itself is
    ''' sSQL. On failure the SQL is logged, a message box shows the error, and Throw rethrows the
    ''' same exception to the caller.
    ''' </summary>
    Private Shared Function getODBCtoTable(sSQL As String, sODBC As String, oConfig As CydeTra.cConfig) As DataTable

        Dim dt As New DataTable

        ' Credenciales needs at least two entries with a non-null second one, and this runs before
        ' the Try, so a failure here skips the logging and message box below.
        Dim sUsuODBC As String = oConfig.oOtraFuenteDatos.Credenciales(1)

        ' An empty Credenciales(1) picks the filtroString fragment for the connection string; any
        ' other value picks filtroLista.
        Dim sInsODBC As String = If(sUsuODBC.Length = 0, My.Resources.filtroString, My.Resources.filtroLista)

        Dim conx As String = String.Format(My.Resources.ConexODBC_SAGE50_Dinamico,
                                       oConfig.oOtraFuenteDatos.Credenciales(0),
                                       sInsODBC,
                                       sUsuODBC)

        If FiscalGlobals.AuditEnabled Then
            ' Logs SharedServices.ConnectionString rather than sSQL; every caller in this class
            ' sets that shared property right before the call and passes it in, so both hold the
            ' same text.
            SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.LogEncabezadoDebug, FiscalGlobals.ErrorLogPath, sODBC), SharedServices.ConnectionString)
        End If

        Try

            ' Dispose at the end of Using closes the connection. adapter.Fill opens and closes it
            ' on its own, and dt keeps its rows after disposal.
            Using connection As New OdbcConnection(conx)
                Dim command2 As OdbcCommand = connection.CreateCommand()
                command2.CommandText = sSQL
                Dim adapter As New OdbcDataAdapter(command2)
                Dim rows As Integer = adapter.Fill(dt)

            End Using
            Return dt

        Catch ex As Exception

            SharedServices.TextLogger.WriteTextFile(String.Format(My.Resources.LogEncabezado, FiscalGlobals.ErrorLogPath, Now), sSQL)
            Dim dlgResu As DialogResult = MessageBox.Show(My.Resources.LogEncabezadoConsultaODBC & ex.Message)
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Picks what to look for, queries headers, loads their customers in one batch and builds
    ''' header-only transactions. A negative number shows a message and gives an empty list, and any
    ''' exception is logged and also gives an empty list.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As CydeTra.cConfig, oTran As cTransaccion) As List(Of CydeTra.cTransERP)
        Dim iNumero As Long = 0
        ' The Integer 0 is converted implicitly, so the starting value is the string "0".
        Dim sNumero As String = 0
        Dim sTipo As String = My.Resources.sTipoFacNum
        Try
            ' An empty Numero makes the number come from SpoolerQueries.getUltimoONumero;
            ' otherwise oNumero is used. The type stays sTipoFacNum unless Busqueda is set.
            If oTran.Numero.Length = 0 Then
                sNumero = SpoolerQueries.getUltimoONumero(oConfig)
            Else
                sNumero = oTran.oNumero
            End If

            ' A search request overrides both the type and the number with what the caller typed.
            If oTran.Busqueda Then
                sTipo = oTran.Tipo
                sNumero = oTran.Numero
            End If

            ' Text that is not numeric leaves iNumero at 0, so the negative check passes and the
            ' raw text goes on to getTransacciones.
            If IsNumeric(sNumero) Then
                iNumero = Long.Parse(sNumero)
            End If

            If Not iNumero < 0 Then

                'Buscamos en SAGE
                Dim lTranA As List(Of cSGEncabezado) = getTransacciones(sTipo, sNumero, oConfig)

                Dim lClientes As New List(Of cSGCliente)
                If lTranA.Count > 0 Then
                    Dim lClientesFiltro As New List(Of Integer)
                    ' Distinct keeps each customer once, so two headers for customer 7 and one for
                    ' customer 9 give the filter list 7, 9.
                    lClientesFiltro = lTranA.Select(Function(e As cSGEncabezado) e.CustVendId).Distinct.ToList
                    lClientes = getClientes(lClientesFiltro, oConfig)

                End If

                Return SAGEToLTrans(lTranA, lClientes)

            Else
                ' Clearing SpoolerRunning before the message box stops the spooler when the number
                ' is negative, for example "-3".
                FiscalGlobals.SpoolerRunning = False
                MsgBox(My.Resources.NoValido, MsgBoxStyle.OkOnly, My.Resources.TituloMensaje)
                Return New List(Of CydeTra.cTransERP)
            End If


        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.getEncabezados, ex.Message, ex.StackTrace))
            Return New List(Of CydeTra.cTransERP)
        End Try

    End Function

    ''' <summary>
    ''' Rows come back in query order; ObtenerDatos sorts them by RowNumber because SAGEToTrans
    ''' pairs each item row with the rows right after it.
    ''' </summary>
    Public Shared Function getDetalles(iNumero As Integer, oConfig As CydeTra.cConfig) As List(Of cSGDetalle)
        SharedServices.ConnectionString = String.Format(My.Resources.getDetalles, iNumero)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGDetalle)
    End Function

    ''' <summary>
    ''' The parameter is Short, and ObtenerDatos converts EmpRecordNumber with CShort, which throws
    ''' OverflowException outside -32768 to 32767.
    ''' </summary>
    Public Shared Function getEmployee(iEmpRecordNumber As Short, oConfig As CydeTra.cConfig) As List(Of cSGEmployee)
        SharedServices.ConnectionString = String.Format(My.Resources.getEmployee, iEmpRecordNumber)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGEmployee)
    End Function

    Public Shared Function getItems(lDetalles As List(Of cSGDetalle), oConfig As CydeTra.cConfig) As List(Of cSGItem)
        Dim sSQLItems As String = My.Resources.filtroEntero
        ' One ItemRecordNumber per detail row, with no Distinct, so an item that appears on two
        ' rows is listed twice in the filter text.
        Dim sLista As String = String.Format(sSQLItems, String.Join(My.Resources.filtroSeparador, lDetalles.Select(Function(e) e.ItemRecordNumber).ToArray))
        SharedServices.ConnectionString = String.Format(My.Resources.getItems, sLista)
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGItem)
    End Function

    ''' <summary>
    ''' Builds a filter fragment from the type, fills the getTransacciones template with a prefix
    ''' and that fragment, then filters the rows in memory. A type that matches no Case leaves the
    ''' fragment empty.
    ''' </summary>
    Public Shared Function getTransacciones(sTipo As String, sNumero As String, oConfig As CydeTra.cConfig) As List(Of cSGEncabezado)
        'Recuperamos en encabezado de la Consulta de Sage50
        Dim sPrefijo As String = My.Resources.PrefijoSage
        Dim sNumeroLimite As String = ""

        Select Case sTipo
            Case My.Resources.sTipoFacNum
                ' CInt throws on text that is not numeric. A negative number leaves the fragment
                ' empty.
                Dim iNumero As Integer = CInt(sNumero)
                If Not iNumero < 0 Then sNumeroLimite = String.Format(My.Resources.filtroNumeroSage, iNumero)
            Case My.Resources.sTipoONumero
                sNumeroLimite = String.Format(My.Resources.filtroPostOrderSage, CLng(sNumero))

            Case My.Resources.sTipoFacFch, My.Resources.sTipoOtrFac
                ' The journal value starts as the cerosValue resource and becomes nueveValue only
                ' for sTipoFacFch; both go into filtroJournalSage together with the number.
                Dim sJournalEx As String = My.Resources.cerosValue

                If sTipo = My.Resources.sTipoFacFch Then sJournalEx = My.Resources.nueveValue
                sNumeroLimite = String.Format(My.Resources.filtroJournalSage, sJournalEx, CLng(sNumero))
        End Select

        ' When Credenciales(0) equals fieldSage, the prefix changes and the two journal types are
        ' filtered with the numeric values 11 or 9, which SAGEToTrans maps back to sTipoFacFch
        ' (Case 8, 10, 11) and sTipoOtrFac (Case 9).
        If oConfig.oOtraFuenteDatos.Credenciales(0) = My.Resources.fieldSage Then
            sPrefijo = My.Resources.Prefix9ero

            Select Case sTipo
                Case My.Resources.sTipoFacFch, My.Resources.sTipoOtrFac
                    Dim iJournalEx As Integer = If(sTipo = My.Resources.sTipoFacFch, 11, 9)

                    sNumeroLimite = String.Format(My.Resources.filtroJournalExSage, iJournalEx, CLng(sNumero))
                Case Else
            End Select
        End If

        SharedServices.ConnectionString = String.Format(My.Resources.getTransacciones, sPrefijo, sNumeroLimite)
        ' Credenciales(3) is the invoice prefix, the same value SAGEToTrans reads as sSQLInvoice.
        Dim sPrefixInvoice As String = oConfig.oOtraFuenteDatos?.Credenciales(3)

        Dim lres As List(Of cSGEncabezado) = getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGEncabezado)

        ' Rows whose Reference contains the Ruta_Manual text are dropped first; Reference must be
        ' non-null for Contains.
        lres = lres.Where(Function(tr) Not tr.Reference.Contains(My.Resources.Ruta_Manual)).ToList
        If sPrefixInvoice.Length > 0 Then
            ' With prefix "FA": "FA123" is kept, "FA" is dropped because nothing follows it,
            ' "XB12" is dropped, and "FAFA" is dropped because Replace removes every "FA" and
            ' leaves an empty string.
            lres = lres.Where(Function(tr) Strings.Left(tr.Reference, sPrefixInvoice.Length) = sPrefixInvoice).Where(Function(tr) tr.Reference.Replace(sPrefixInvoice, "").Length > 0).ToList
        Else
            ' With no prefix, only rows with a non-empty Reference are kept.
            lres = lres.Where(Function(tr) tr.Reference.Length > 0).ToList

        End If

        Return lres
    End Function
    ''' <summary>
    ''' Imports header-only transactions from a date window: each converted header is saved with
    ''' SpoolerQueries.putTransaccionSinItems and the outcome is logged. The function always returns
    ''' a new empty list, so its work is in those saves.
    ''' </summary>
    Public Shared Function getTransacciones(dFechaDesde As Date, oConfig As CydeTra.cConfig) As List(Of cSGEncabezado)
        'Recuperamos en encabezado de la Consulta de Sage50
        Dim sNumeroLimite As String = ""
        ' The window starts one year before dFechaDesde, so rows from the previous twelve months
        ' are also pulled in and saved.
        Dim dFechaDesdeP = DateAdd(DateInterval.Year, -1, dFechaDesde)
        sNumeroLimite = String.Format(My.Resources.filtroFechaSage, dFechaDesdeP)

        SharedServices.ConnectionString = String.Format(My.Resources.getTransaccionesFecha, sNumeroLimite)
        Dim sPrefixInvoice As String = oConfig.oOtraFuenteDatos?.Credenciales(3)

        Dim lres As List(Of cSGEncabezado) = getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cSGEncabezado)

        lres = lres.Where(Function(tr) Not tr.Reference.Contains(My.Resources.Ruta_Manual)).ToList
        Dim lClientes As New List(Of cSGCliente)
        If lres.Count > 0 Then
            If sPrefixInvoice.Length > 0 Then
                lres = lres.Where(Function(tr) Strings.Left(tr.Reference, sPrefixInvoice.Length) = sPrefixInvoice).Where(Function(tr) tr.Reference.Replace(sPrefixInvoice, "").Length > 0).ToList
            Else
                lres = lres.Where(Function(tr) tr.Reference.Length > 0).ToList

            End If

            If lres.Count > 0 Then
                Dim lClientesFiltro As New List(Of Integer)
                lClientesFiltro = lres.Select(Function(e As cSGEncabezado) e.CustVendId).Distinct.ToList
                ' Customers are fetched only when some rows survive the prefix filter. Otherwise
                ' SAGEToLTrans gets an empty list and keeps each header's own description.
                lClientes = getClientes(lClientesFiltro, oConfig)
            End If

            Dim lTrans As List(Of CydeTra.cTransERP) = SAGEToLTrans(lres, lClientes)

            ' Each transaction is saved and logged on its own; a failed save is logged through
            ' EsError and ErrorMsg and does not stop the loop.
            For Each oTr As CydeTra.cTransERP In lTrans
                Dim oRes As TalteRex.cRespTran = SpoolerQueries.putTransaccionSinItems(oTr)
                SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.putTransaccionSinitems, oRes.EsError, oRes.ErrorMsg))
            Next

        End If

        Return New List(Of cSGEncabezado)
    End Function
    ''' <summary>
    ''' All units are loaded. SAGEToTrans resolves each detail's UMGUID to its UMID from this list.
    ''' </summary>
    Public Shared Function getUnidades(oConfig As CydeTra.cConfig) As List(Of cUnitMeasure)
        SharedServices.ConnectionString = My.Resources.getUnidades
        Return getODBCtoTable(SharedServices.ConnectionString, My.Resources.ConexODBC_SAGE50, oConfig).toLista(Of cUnitMeasure)

    End Function

    ''' <summary>
    ''' Builds a complete transaction for oTF.oTransERP.ONumero. It expects the post order to exist,
    ''' since the header from FirstOrDefault is used without a null check. Steps: header, sorted
    ''' details, job address swap, customer, employee, units, items, payments and tax, snapshot,
    ''' conversion, then the age and numbering checks and the first save for the two invoice types.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As CydeTra.cCydeTra) As CydeTra.cTransERP
        Dim oTr As CydeTra.cTransERP = oTF.oTransERP
        Dim oConfig As CydeTra.cConfig = oTF.oConfig

        ' sTipoONumero makes getTransacciones filter by post order, so at most the first matching
        ' header is used.
        Dim oSGEncabezado As cSGEncabezado = getTransacciones(My.Resources.sTipoONumero, oTr.ONumero, oConfig).FirstOrDefault
        With oSGEncabezado
            'buscamos detalles
            .lDetallesSAGE = getDetalles(oTr.ONumero, oConfig).OrderBy(Function(e As cSGDetalle) e.RowNumber).ToList
        End With

        If oConfig.oOtraFuenteDatos.Credenciales(0) = My.Resources.fieldSage Then

            'El cliente en SAGE lo asociamos al Job
            oSGEncabezado.CustVendId = getJobs(oSGEncabezado.lDetallesSAGE, oConfig)
            Dim oSGEncabezadoJob As cSGEncabezado = getAddress(oSGEncabezado.CustVendId, oConfig)
            oSGEncabezado.ShipToAddress1 = oSGEncabezadoJob.ShipToAddress1
            oSGEncabezado.ShipToAddress2 = oSGEncabezadoJob.ShipToAddress2
        End If
        'buscamos cliente
        oSGEncabezado.oClieSAGE = getCliente(oSGEncabezado.CustVendId, oConfig).FirstOrDefault
        oSGEncabezado.oEmployee = getEmployee(CShort(oSGEncabezado.EmpRecordNumber), oConfig).FirstOrDefault

        oSGEncabezado.lUnid = getUnidades(oConfig)

        oSGEncabezado.lItemsSAGE = getItems(oSGEncabezado.lDetallesSAGE, oConfig)
        oSGEncabezado.lPays = getPagos(oTr.ONumero, oConfig)

        ' Only the first tax row is kept; SAGEToTrans takes the absolute value of its Amount, or 0
        ' when it is Nothing.
        oSGEncabezado.oImpuestoSAGE = getImpuesto(oTr.ONumero, oConfig).FirstOrDefault

        Dim oReferencia As New CydeTra.cReferencia

        ' And evaluates both sides, so at least one detail row must exist even when JournalEx is
        ' not 9. The reference is dropped when it is more than 180 hours old: a reference 200
        ' hours old gives DateDiff 200, so oReferencia becomes Nothing.
        If oSGEncabezado.JournalEx = 9 And oSGEncabezado.lDetallesSAGE.FirstOrDefault.LinkToAnotherTrx > 0 Then
            oReferencia = SpoolerQueries.getNroNC(oSGEncabezado.lDetallesSAGE.FirstOrDefault.LinkToAnotherTrx.ToString)
            Dim iDifHoraDev As Long = DateDiff(DateInterval.Hour, oReferencia.Fecha, Now)
            If iDifHoraDev > 180 Then oReferencia = Nothing

        End If

        ' The same tick value names the snapshot file and audit row and ends up in Notas10, which
        ' ties the saved transaction to its snapshot.
        Dim iTicksSAGE As Long = DateTime.Now.Ticks
        registrarObjetoEnArchivoJson(oSGEncabezado, iTicksSAGE)
        Dim sPathObj As String = ""


        If sPathObj.Length > 0 Then
            Dim s As String = My.Computer.FileSystem.ReadAllText(sPathObj & "\obj.json")

            oSGEncabezado = s.toObj(Of cSGEncabezado)()

        End If

        ' The header with everything attached is converted here; the checks below can still empty
        ' the result.
        Dim oTrSage As CydeTra.cTransERP = SAGEToTrans(oSGEncabezado, iTicksSAGE, oConfig)

        ' Looks up an existing record of type sTipoNotEnt for the same post order; its NumeroD
        ' decides below whether the transaction is saved again.
        Dim oTranAnt As CydeTra.cTransERP = SpoolerQueries.getTransDB(My.Resources.sTipoNotEnt, oTrSage.ONumero)
        Dim sRMsg As String = String.Format(My.Resources.arCompararTrans, oTrSage.ONumero, oTranAnt.NumeroD, oTranAnt.NumeroD.Length)
        SharedServices.TextLogger.TXTLogJson(sRMsg)


        Dim iDifHoras As Long = DateDiff(DateInterval.Hour, oTrSage.FechaE, Now)
        ' A document 190 hours old triggers the question, and No is the default button. Answering
        ' No stops the spooler and clears ONumero and the items, which also skips the save block
        ' below.
        If iDifHoras >= 181 Then
            SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.LFacturaOld, iDifHoras))
            Dim bUpDOWN As MsgBoxResult = MsgBox(String.Format(My.Resources.fechaNotaEnt, oSGEncabezado.Reference, oTrSage.Descrip, oTrSage.FechaE.stFecha, vbCrLf),
                                                 vbYesNo + vbDefaultButton2, My.Resources.NotaEntrega)
            SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.fechaNotaEntaceptada, bUpDOWN))

            If bUpDOWN = vbNo Then
                FiscalGlobals.SpoolerRunning = False

                oTrSage.ONumero = Nothing
                oTrSage.lItemsTrans = New List(Of CydeTra.cItemTrans)
            End If
        End If


        ' When Credenciales(4) equals siValue, NumeroD must be at most one above the last stored
        ' number for the same TipoFac. With the last stored number at 103, a NumeroD of 104
        ' passes, while 105 gives a gap of 2, shows a message and clears the transaction.
        ' Long.Parse throws when NumeroD is not numeric.
        If oConfig.oOtraFuenteDatos.Credenciales(4) = My.Resources.siValue Then
            Dim iNumDSage As String = oTrSage.NumeroD
            Dim lNumD As Long = SpoolerQueries.getUltTransNumeroDLong(oTrSage.TipoFac)

            Dim sDifTrans As Long = Long.Parse(iNumDSage) - Long.Parse(CStr(lNumD))
            If sDifTrans > 1 Then
                Dim icontinuar As MsgBoxResult = MsgBox(String.Format(My.Resources.alNumTransa, oTrSage.NumeroD, oTrSage.Descrip, lNumD, vbCrLf), MsgBoxStyle.OkOnly, My.Resources.NotaEntrega)

                FiscalGlobals.SpoolerRunning = False
                oTrSage.ONumero = Nothing
                oTrSage.lItemsTrans = New List(Of CydeTra.cItemTrans)
            End If
        End If

        If Not oTrSage.ONumero Is Nothing Then

            Select Case oTrSage.TipoFac
                Case My.Resources.sTipoFacFch, My.Resources.sTipoOtrFac
                    ' For the two invoice types, a post order with no prior NumeroD is saved now
                    ' and adopts the NUMEROD returned by the save; a failed save stops the
                    ' spooler. A post order seen before reuses its stored NumeroD, so repeated
                    ' runs keep the same number.
                    If oTranAnt.NumeroD = "" Then
                        Dim oResSave As TalteRex.cRespTran = SpoolerQueries.putTransaccion(oTrSage)
                        SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.putTransacLlenarNumeroD, oResSave.EsError, oResSave.NUMEROD))

                        If Not oResSave.EsError Then
                            oTrSage.NumeroD = oResSave.NUMEROD
                        Else
                            FiscalGlobals.SpoolerRunning = False
                        End If
                    Else
                        oTrSage.NumeroD = oTranAnt.NumeroD
                    End If
                Case Else

            End Select

        End If

        ' Set last, so oReferencia is Nothing when the 180-hour check above dropped it.
        oTrSage.oReferencia = oReferencia
        Return oTrSage
    End Function

    ''' <summary>
    ''' No return type is declared, so True is returned as Object. It writes the header twice: as
    ''' Base64 JSON into the audit table, and through Objetos2jsonFiles into a file whose path is
    ''' built from BaseDirectory, the sPathFechaSAGE template, PostOrder and the ticks.
    ''' </summary>
    Private Shared Function registrarObjetoEnArchivoJson(oSGEncabezado As cSGEncabezado, iTicks As Long)

        Dim sPath As String = FiscalGlobals.BaseDirectory & String.Format(My.Resources.sPathFechaSAGE, oSGEncabezado.PostOrder, iTicks)
        Dim str As String = oSGEncabezado.toJson()
        ' UTF-8 then Base64, the exact reverse of the decoding in cGarnoVio_SAGE50Audit.Trans.
        Dim base64 As String = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(str))
        Dim res As Boolean = putGarnoVio_SAGE50Audit(oSGEncabezado.PostOrder, iTicks, base64)
        ' A failed audit insert only clears SpoolerRunning. The function returns True regardless.
        If Not res Then FiscalGlobals.SpoolerRunning = False

        Dim Registr As Boolean = SharedServices.TextLogger.Objetos2jsonFiles(sPath, oSGEncabezado)
        SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.regOBje, sPath))
        Return True
    End Function

#End Region

#Region "FUNCIONES ODBC_Sage50"


    ''' <summary>
    ''' Builds header-only transactions. JournalEx 8 gives sTipoFacFch, 9 gives sTipoOtrFac and any
    ''' other value leaves TipoFac empty. MainAmount fills both Monto and MtoTotal while every item
    ''' and tax total stays 0.
    ''' </summary>
    Public Shared Function SAGEToLTrans(lTranA As List(Of cSGEncabezado), lClientes As List(Of cSGCliente)) As List(Of CydeTra.cTransERP)
        Dim lTrans As New List(Of CydeTra.cTransERP)

        For Each old As cSGEncabezado In lTranA
            Dim oTrSAGE As cSGEncabezado = old
            Dim oTr As New CydeTra.cTransERP
            Dim sTD As String = ""

            Select Case oTrSAGE.JournalEx
                Case 8
                    sTD = My.Resources.sTipoFacFch
                Case 9
                    sTD = My.Resources.sTipoOtrFac
            End Select

            Dim sDescrip As String = oTrSAGE.Description

            ' Description must be non-null. When it is empty, the customer whose
            ' CustomerRecordNumber equals CustVendId supplies Customer_Bill_Name; with no match
            ' the description stays empty.
            If oTrSAGE.Description.Length = 0 Then
                Dim oCli As cSGCliente = lClientes.Where(Function(ca As cSGCliente) ca.CustomerRecordNumber = oTrSAGE.CustVendId).FirstOrDefault
                If Not oCli Is Nothing Then sDescrip = oCli.Customer_Bill_Name
            End If

            With oTr
                .ONumero = oTrSAGE.PostOrder
                .CodSucu = My.Resources.CodSucursal
                .TipoFac = sTD
                .NumeroD = oTrSAGE.Reference
                .FechaE = oTrSAGE.TransactionDate
                .ID3 = ""
                .Descrip = sDescrip
                .Direc1 = ""
                .Telef = ""
                .NroCtrol = ""
                .NumeroR = ""
                .Monto = oTrSAGE.MainAmount
                .MontoItems = 0
                .MontoItemsOri = 0
                .Descuentos = 0
                .TGravable = 0
                .TExento = 0
                .MontoImp = 0
                .RetenIVA = 0
                .Fletes = 0
                .MtoTotal = oTrSAGE.MainAmount
                .CodClie = oTrSAGE.CustVendId
                .CodUsua = ""
                .CodVend = ""
                .CancelE = 0
                .Contado = 0
                .Credito = 0
            End With

            lTrans.Add(oTr)
        Next

        Return lTrans

    End Function
    ''' <summary>
    ''' Builds the full transaction from a header that ObtenerDatos has filled. Parts in order:
    ''' document type and number from Reference, notes, discount and group payment, header fields,
    ''' freight, item lines with look-ahead merging and tax lines, client identity, an optional
    ''' tax-based payment, then payment grouping and balances.
    ''' </summary>
    Public Shared Function SAGEToTrans(oTrSAGE As cSGEncabezado, iTicks As Long, oAConf As CydeTra.cConfig) As CydeTra.cTransERP
        Dim lDetallesSage = oTrSAGE.lDetallesSAGE
        Dim oClieSage As cSGCliente = oTrSAGE.oClieSAGE
        Dim lItemsSage As List(Of cSGItem) = oTrSAGE.lItemsSAGE
        Dim oEmployee As cSGEmployee = oTrSAGE.oEmployee
        Dim lUnidades As List(Of cUnitMeasure) = oTrSAGE.lUnid
        Dim lPays As List(Of CydeTra.cPay) = oTrSAGE.lPays

        Dim sTD As String = ""
        Dim sNumeroD As String = ""
        ' Credenciales(3) is the invoice prefix that the Reference comparisons below expect at the
        ' start.
        Dim sSQLInvoice As String = oAConf.oOtraFuenteDatos.Credenciales(3)

        If oAConf.oOtraFuenteDatos.Credenciales(4) = My.Resources.siValue Then
            ' With the numbering check on, NumeroD comes from the first 15 characters of Reference
            ' with every regexEsNumeroMatch match removed.
            sNumeroD = Regex.Replace(Strings.Left(oTrSAGE.Reference, 15), My.Resources.regexEsNumeroMatch, "")
        End If

        ' JournalEx 8, 10 and 11 start as sTipoFacFch, 9 is sTipoOtrFac, and any other value
        ' leaves the type empty unless the prefix check after this Select applies.
        Select Case oTrSAGE.JournalEx
            Case 8, 10, 11
                sTD = My.Resources.sTipoFacFch
                ' Compares the prefix plus the next two characters of Reference: with a
                ' three-character prefix, the first five characters must equal the prefix followed
                ' by the DevData text.
                If Strings.Left(oTrSAGE.Reference, 2 + sSQLInvoice.Length) = sSQLInvoice & My.Resources.DevData Then
                    sTD = My.Resources.sTipoNotCre
                    sNumeroD = Regex.Replace(Strings.Left(oTrSAGE.Reference, 15), My.Resources.regexEsNumeroMatch, "")
                End If
                ' The NotCreValue marker changes the type only for JournalEx 11; on 8 or 10 the
                ' same Reference keeps sTipoFacFch.
                If Strings.Left(oTrSAGE.Reference, 2 + sSQLInvoice.Length) = sSQLInvoice & My.Resources.NotCreValue AndAlso oTrSAGE.JournalEx = 11 Then
                    sTD = My.Resources.sTipoOtrFac
                    sNumeroD = Regex.Replace(Strings.Left(oTrSAGE.Reference, 15), My.Resources.regexEsNumeroMatch, "")
                End If
            Case 9
                sTD = My.Resources.sTipoOtrFac
            Case Else


        End Select

        ' Checked after the Select for every JournalEx, so the NotEntValue marker overrides any
        ' type chosen above with PresupuestoSAGE.
        If Strings.Left(oTrSAGE.Reference, 2 + sSQLInvoice.Length) = sSQLInvoice & My.Resources.NotEntValue Then
            sTD = My.Resources.PresupuestoSAGE
            sNumeroD = Regex.Replace(Strings.Left(oTrSAGE.Reference, 15), My.Resources.regexEsNumeroMatch, "")
        End If

        Dim sPostOrderString As String = oTrSAGE.Reference
        Dim oTr As New CydeTra.cTransERP
        Dim sEntregarEn As String = ""


        ' The ship-to name goes into Notas1 only when it differs from Description.
        If oTrSAGE.Description <> oTrSAGE.ShipToName Then
            sEntregarEn = oTrSAGE.ShipToName
        End If

        Dim sEmploNotas1 As String = If(Not oEmployee Is Nothing, String.Format(My.Resources.empNotas1, oEmployee.EmployeeID, oEmployee.EmployeeName), "").deleteQuotes
        ' The employee line and the comment are joined, cut by SplitXChar(60), and only the first
        ' eight pieces reach Notas2 to Notas9 through lGetValue.
        Dim lNotas As List(Of String) = (sEmploNotas1 & oTrSAGE.Comment.ToString).deleteQuotes.SplitXChar(60).ToList



        ' Both come from rows that the item filters below remove, so a discount row or group row
        ' never turns into an item line.
        Dim monDescuento As Decimal = getDescuento(lDetallesSage)

        Dim oPayment As CydeTra.cPay = cPagoSAGE(lDetallesSage)

        ' Keeps the transaction's day and takes the current time of day: a transaction dated at
        ' 00:00 and processed at 14:30 gets 14:30 on its own day.
        Dim dFechaE As Date = oTrSAGE.TransactionDate.Date.Add(TimeOfDay.TimeOfDay)

        Dim iVence As Date = oTrSAGE.DateDue

        With oTr
            .ONumero = oTrSAGE.PostOrder
            .CodSucu = My.Resources.CodSucursal
            .TipoFac = sTD
            .NumeroD = sNumeroD
            .FechaE = dFechaE
            .FechaV = iVence
            .ID3 = ""
            .Descrip = oTrSAGE.ShipToName.deleteQuotes
            .Direc1 = ""
            .Telef = ""
            .NroCtrol = ""
            .NumeroR = ""
            .Monto = oTrSAGE.MainAmount
            .MontoItems = 0
            .MontoItemsOri = 0
            .Descuentos = monDescuento
            .TGravable = 0
            .TExento = 0
            ' The first tax row's Amount with its sign dropped, or 0 without a tax row; a value
            ' above 0 is one of the conditions for item tax lines below.
            .MontoImp = Math.Abs(If(oTrSAGE.oImpuestoSAGE?.Amount, 0))
            .RetenIVA = 0
            .Fletes = 0
            .MtoTotal = oTrSAGE.MainAmount
            .CodClie = oTrSAGE.CustVendId.ToString.deleteQuotes
            .CodUsua = ""
            .CodVend = ""
            .CancelE = 0
            .Contado = 0
            .Credito = 0
            .CodEsta = My.Resources.Zero
            .OrdenC = oTrSAGE.PurchOrder
            .Notas1 = sEntregarEn.deleteQuotes
            .Notas2 = lNotas.lGetValue(0)
            .Notas3 = lNotas.lGetValue(1)
            .Notas4 = lNotas.lGetValue(2)
            .Notas5 = lNotas.lGetValue(3)
            .Notas6 = lNotas.lGetValue(4)
            .Notas7 = lNotas.lGetValue(5)
            .Notas8 = lNotas.lGetValue(6)
            .Notas9 = lNotas.lGetValue(7)
            .Notas10 = String.Format(My.Resources.JournalEx, oTrSAGE.Reference, oTrSAGE.PostOrder, iTicks).deleteQuotes
            ' Overrides the empty CodVend set above; the employee ID is cut to 10 characters and
            ' the name to 40.
            .CodVend = If(Not oEmployee Is Nothing, Strings.Left(oEmployee.EmployeeID, 10), "").deleteQuotes
            .DescVend = If(Not oEmployee Is Nothing, Strings.Left(oEmployee.EmployeeName, 40), "").deleteQuotes

        End With

        ' Freight is the first row with RowType 6 and DistNumber 0, sign dropped; other matching
        ' rows are ignored.
        Dim lFletes As List(Of cSGDetalle) = lDetallesSage.Where(Function(cd As cSGDetalle) cd.RowType = 6 And cd.DistNumber = 0).ToList
        If lFletes.Count > 0 Then

            oTr.Fletes = Math.Abs(lFletes.FirstOrDefault.Amount)

        End If

        Dim sFacturaTax As String = oAConf.oOtraFuenteDatos?.Credenciales(2)
        ' Credenciales(2) is read as a digit layout once regexFormatoMatch matches are removed.
        ' Position 4 picks the item custom field for Descrip10 and must hold a digit, or CInt
        ' throws. Position 7 picks the code source and falls back to "0" when the setting has six
        ' characters or fewer.
        Dim sPrefix As String = Regex.Replace(Strings.Left(sFacturaTax, 15), My.Resources.regexFormatoMatch, "")
        Dim iformato As Integer = CInt(Mid(sPrefix, 4, 1))
        Dim iDigito As String = If(sFacturaTax.Length > 6, Mid(sPrefix, 7, 1), 0)
        Dim lTransItem As New List(Of CydeTra.cItemTrans)
        Dim lTaxes As New List(Of CydeTra.cTax)
        Dim lTaxesIVA As New List(Of CydeTra.cTax)

        Dim contadorIte As Integer = 0

        ' The first two filters drop the discount row and the group row already used by
        ' getDescuento and cPagoSAGE. The third keeps only rows with RowType 0 and DistNumber
        ' above 0.
        lDetallesSage = lDetallesSage.Where(Function(e) Not (UCase(e.RowDescription) = My.Resources.itemBlancoSAGE And e.UnitCost < 0)).ToList
        lDetallesSage = lDetallesSage.Where(Function(e) Not (Strings.Left(UCase(e.RowDescription), 6) = My.Resources.GroupHeader And e.UnitCost < 0)).ToList
        lDetallesSage = lDetallesSage.Where(Function(e) e.RowType = 0 And e.DistNumber > 0).ToList

        Dim contItems As Integer = lDetallesSage.Count - 1
        ' The loop variable is also moved forward inside the body, so rows merged into the current
        ' item are skipped and not emitted again.
        For i As Integer = 0 To contItems
            contadorIte += 1

            Dim oDetSAGE As cSGDetalle = lDetallesSage(i)

            Dim oItemSAGE As cSGItem = lItemsSage.Where(Function(e) e.ItemRecordNumber = oDetSAGE.ItemRecordNumber).FirstOrDefault
            ' Without a matching item, the code is the record number as text and Descrip10 stays
            ' empty.
            Dim ISDI_RECITEM As String = oDetSAGE.ItemRecordNumber
            Dim sLinea13 As String = ""

            If oItemSAGE IsNot Nothing Then
                ISDI_RECITEM = Strings.Left(oItemSAGE.ItemID, 15)
                sLinea13 = cDatasgeItem(oItemSAGE, iformato)


                ' When the position-7 value is not fGuid, the code changes: a GTIN setting with a
                ' non-empty UPC_SKU uses its first 15 characters; any other value names an item
                ' custom field, and a non-empty value from that field replaces ItemID.
                If iDigito <> My.Resources.fGuid Then
                    If iDigito.ToUpper = My.Resources.GTIN And oItemSAGE.UPC_SKU.Length > 0 Then
                        ISDI_RECITEM = Strings.Left(oItemSAGE.UPC_SKU, 15)
                    Else
                        ' cDatasgeItem returns "" for any number outside 1 to 5, which keeps the
                        ' ItemID code.
                        Dim iCampo13 As Integer = CInt(Regex.Replace(iDigito, My.Resources.regexEsNumeroMatch, My.Resources.fGuid))
                        Dim sLinea13Otro As String = cDatasgeItem(oItemSAGE, iCampo13)
                        If sLinea13Otro.Length > 0 Then
                            ISDI_RECITEM = Strings.Left(sLinea13Otro, 15)
                        End If


                    End If
                End If


            End If


            'Buscamos una descripcion adicional
            Dim sDescrip14 As String = ""
            Dim dDescuento As Decimal = 0

            ' Look-ahead: a next row with item 0, quantity 0 and cost 0 adds its text to the
            ' description and is consumed, and the row after it may then be a discount. Rows
            ' [item, "blue", discount -2] give one line with "blue" added and the price lowered by
            ' 2.
            If i < contItems Then
                sDescrip14 = cDatasgeDescripcion14(lDetallesSage(i + 1))
                i += IIf(sDescrip14.Length > 0, 1, 0)
            End If

            If i < contItems Then
                dDescuento = cDatasgeDescuento14(lDetallesSage(i + 1), sTD)
                ' A discount is subtracted per unit before the line total is computed, and its
                ' value is also kept in Descuento.
                i += IIf(dDescuento > 0, 1, 0)
            End If

            ' Item text plus any continuation is cut by SplitXChar(40); the first nine pieces go
            ' into Descrip1 to Descrip9.
            Dim lDescrip As List(Of String) = (oDetSAGE.RowDescription & sDescrip14).deleteQuotes.SplitXChar(40).ToList
            ' The flag is True only when the row's SalesTaxType is 0, the header has a
            ' SalesTaxCode and the transaction carries tax above 0. True then gives EsExento 0,
            ' TipoIVA 1 and a tax line for the item.
            Dim exent As Boolean = If(oDetSAGE.SalesTaxType = 0 And oTrSAGE.SalesTaxCode.Length > 0 And oTr.MontoImp > 0, True, False)

            Dim dCantidad As Decimal = Math.Round(Math.Abs(oDetSAGE.Quantity), 4)
            Dim dPrecio As Decimal = Math.Round(Math.Abs(oDetSAGE.UnitCost) - dDescuento, 4)
            ' Signs are dropped and values rounded to 4 places: quantity -3, cost 12.5 and
            ' discount 2 give 3 × 10.5 = 31.5.
            Dim dTotal As Decimal = Math.Round(dCantidad * dPrecio, 4)
            ' The unit is the UMID of the detail's UMGUID, then the item's StockingUM, then "".
            Dim umDetalle As String = lUnidades.Where(Function(ca As cUnitMeasure) ca.UMGUID = oDetSAGE.UMGUID).FirstOrDefault?.UMID.ToString
            Dim umDetalleBase As String = If(String.IsNullOrEmpty(umDetalle), "", umDetalle)
            Dim umItemBase As String = lItemsSage.Where(Function(ca As cSGItem) ca.ItemRecordNumber = oDetSAGE.ItemRecordNumber).FirstOrDefault?.StockingUM.ToString
            Dim umItemBaseBase As String = If(String.IsNullOrEmpty(umItemBase), "", umItemBase)
            Dim umP As String = If(umDetalleBase.Length > 0, umDetalleBase, umItemBaseBase)


            Dim oItemTRAN As New CydeTra.cItemTrans
            With oItemTRAN
                .TipoFac = sTD
                .Numerod = ""
                .CodItem = ISDI_RECITEM
                .Descrip1 = lDescrip.lGetValue(0)
                .Descrip2 = lDescrip.lGetValue(1)
                .Descrip3 = lDescrip.lGetValue(2)
                .Descrip4 = lDescrip.lGetValue(3)
                .Descrip5 = lDescrip.lGetValue(4)
                .Descrip6 = lDescrip.lGetValue(5)
                .Descrip7 = lDescrip.lGetValue(6)
                .Descrip8 = lDescrip.lGetValue(7)
                .Descrip9 = lDescrip.lGetValue(8)
                .Descrip10 = sLinea13
                .Cantidad = dCantidad
                .Precio = dPrecio
                .Descuento = dDescuento
                ' Counts emitted lines rather than consumed rows, so numbers stay consecutive
                ' after merged rows are skipped.
                .NroLinea = CShort(contadorIte)
                .EsExento = CShort(If(exent = True, 0, 1))
                .TipoIVA = CShort(If(exent = True, 1, 0))
                .Unidad = umP
                .TotalItem = dTotal

            End With

            If exent Then

                Dim mImpuesto As Decimal
                Dim iTipoIva As Integer
                ' Rates by tax code: sCodIva10 gives 10 with type 2, sCodIva16 gives 15 with type
                ' 3, and any other code gives 7 with type 1. A total of 31.5 at 15 gives a tax
                ' Monto of 4.725.
                Select Case oTrSAGE.SalesTaxCode
                    Case My.Resources.sCodIva10
                        mImpuesto = 10
                        iTipoIva = 2
                    Case My.Resources.sCodIva16
                        mImpuesto = 15
                        iTipoIva = 3
                    Case Else
                        mImpuesto = 7
                        iTipoIva = 1

                End Select

                Dim oTax As New CydeTra.cTax
                With oTax
                    .CodSucu = My.Resources.CodSucursal
                    .TipoFac = sTD
                    .NumeroD = ""
                    .NroLinea = contadorIte
                    .CodItem = ISDI_RECITEM
                    .CodTaxs = My.Resources.sTaxsIva
                    .Monto = Math.Round((mImpuesto * dTotal) / 100, 4)
                    .MtoTax = mImpuesto
                    .TGravable = Math.Round(dTotal, 4)
                    .EsReten = 0
                    .TipoIVA = iTipoIva
                    .EsPorct = 1

                End With

                ' The item's TipoIVA set to 1 above is replaced by the rate's type so that the
                ' item and its tax line agree.
                oItemTRAN.TipoIVA = iTipoIva
                lTaxesIVA.Add(oTax)
            End If

            lTransItem.Add(oItemTRAN)

        Next
        oTr.lItemsTrans = lTransItem
        oTr.lItemsTax = lTaxesIVA

        Dim sDescrip As String = oClieSage.Customer_Bill_Name.deleteQuotes
        ' When the upper-cased WEB_Address contains cNomComp, the text between its first and
        ' second colon becomes the client name; with no colon the bill name stays.
        If oClieSage.WEB_Address.ToUpper.Contains(My.Resources.cNomComp) Then
            sDescrip = If(oClieSage.WEB_Address.deleteQuotes.Split(":"c).Length > 1, oClieSage.WEB_Address.deleteQuotes.Split(":"c)(1), sDescrip)
        End If
        Dim oCliente As CydeTra.cClient = getDatosCliente(oClieSage, oAConf)
        Dim sID3 As String = oCliente.ID3
        Dim iDigitoV As Integer = oCliente.DigitoVerificador
        Dim sEmail As String = oClieSage.eMail_Address
        Dim sDireccion1 As String = oTrSAGE.ShipToAddress1.deleteQuotes
        Dim sDireccion2 As String = oTrSAGE.ShipToAddress2.deleteQuotes

        If sID3 = My.Resources.TipoDevolucion Then

            Try
                sDescrip = oTrSAGE.ShipToName
                sID3 = oTrSAGE.ShipToAddress1.deleteQuotes
                sEmail = oTrSAGE.ShipToAddress2.deleteQuotes
                sDireccion1 = ""
                sDireccion2 = ""

                oTr.Descrip = sDescrip
            Catch ex As Exception

            End Try

        End If

        Dim oClient As New CydeTra.cClient
        With oClient
            .CodClie = oClieSage.CustomerID.deleteQuotes
            .Descrip = sDescrip
            .ID3 = sID3
            .TipoID3 = oCliente.TipoID3
            .TipoCli = oCliente.TipoCli
            .DescripExt = ""
            .Direc1 = sDireccion1
            .Direc2 = sDireccion2
            .Direc3 = ""
            .Clase = oCliente.Clase
            .Email = sEmail
            .ZipCode = ""
            .Telef = oClieSage.Phone_Number
            .Fax = ""
            ' Every client gets these same fixed location codes and names, whatever its own
            ' address.
            .EstadoCod = 8
            .EstadoDescrip = My.Resources.namEstaLara
            .CiudadCod = 8008
            .CiudadDescrip = My.Resources.namEstaLara
            .MunicipioCod = 8008021
            .MunicipioDescrip = My.Resources.munNunez
            .DigitoVerificador = oCliente.DigitoVerificador
        End With

        oTr.oClient = oClient

        If oTrSAGE.Description.Length = 0 Then oTr.Descrip = oClieSage.Customer_Bill_Name
        oTr.ID3 = oClient.ID3
        ' The final Descrip is the client name chosen above, which replaces the value set on the
        ' line before.
        oTr.Descrip = oClient.Descrip
        ' Address lines are cut to 60 characters.
        oTr.Direc1 = Strings.Left(oClient.Direc1, 60)
        oTr.Direc2 = Strings.Left(oClient.Direc2, 60)

        ' Fax carries the custom-field value picked by position 6 of Credenciales(2). A positive
        ' number replaces the group payment with one built from the summed tax lines: value 2 with
        ' tax 10 gives a payment of 5.
        If Not String.IsNullOrEmpty(oCliente.Fax) Then

            If IsNumeric(oCliente.Fax) AndAlso CInt(oCliente.Fax) > 0 Then

                Dim sumTax As Decimal = lTaxesIVA.Sum(Function(e As CydeTra.cTax) e.Monto)
                oPayment = cPagoSAGE(oCliente.Fax, sumTax)
            End If


        End If

        If sTD = My.Resources.sTipoOtrFac Then
            oTr.oReferencia = New CydeTra.cReferencia With {.HaciendaRespuesta = ""}
        End If

        ' Payments are sorted into three groups. Methods in lPagosNoAplica, compared in upper
        ' case, are summed into CancelE and kept out of lPays. Among the rest, a two-character
        ' start found in lPagosExclu gives TipoIns 1 for cIncuidosCambio and 2 otherwise, and
        ' every other payment gets TipoIns 6.
        Dim lPagos As New List(Of CydeTra.cPay)
        Dim lPagosNoAplica As New List(Of String)({
            My.Resources.cIncuidosCredito.ToUpper,
            My.Resources.cIncuidosChequeMoneda.ToUpper,
            My.Resources.VE_G
            })
        Dim lPagosExclu As New List(Of String)({
            My.Resources.cIncuidos,
            My.Resources.cIncuidosCambio
            })

        oTr.CancelE = oTrSAGE.lPays.Where(Function(cSGPa As CydeTra.cPay) lPagosNoAplica.Contains(cSGPa.IntPDescrip.ToUpper)).
            Sum(Function(cSGPa) cSGPa.PagoMonto)

        Dim lPagosIns As List(Of CydeTra.cPay) = oTrSAGE.lPays.Where(Function(cSGPa As CydeTra.cPay) Not lPagosNoAplica.Contains(cSGPa.IntPDescrip.ToUpper)).Where(Function(cSGPa As CydeTra.cPay) lPagosExclu.Contains(Strings.Left(cSGPa.IntPDescrip, 2))).ToList
        lPagosIns.ForEach(Sub(cSGPa As CydeTra.cPay)
                              lPagos.Add(New CydeTra.cPay With {.PagoCod = cSGPa.PagoCod.Trim,
                                                                      .IntPDescrip = cSGPa.IntPDescrip.Trim,
                                                                      .PagoMonto = cSGPa.PagoMonto,
                                                                      .Factor = cSGPa.Factor,
                                                                      .TipoIns = If(Strings.Left(cSGPa.IntPDescrip.Trim, 2) = My.Resources.cIncuidosCambio, 1, 2)})
                          End Sub)
        Dim lPagosOtros As List(Of CydeTra.cPay) = oTrSAGE.lPays.Where(Function(cSGPa As CydeTra.cPay) Not lPagosNoAplica.Contains(cSGPa.IntPDescrip.ToUpper)).Where(Function(cSGPa As CydeTra.cPay) Not lPagosExclu.Contains(Strings.Left(cSGPa.IntPDescrip, 2))).ToList
        lPagosOtros.ForEach(Sub(cSGPa As CydeTra.cPay)
                                lPagos.Add(New CydeTra.cPay With {.PagoCod = cSGPa.PagoCod.Trim,
                                                                        .IntPDescrip = cSGPa.IntPDescrip.Trim,
                                                                        .PagoMonto = cSGPa.PagoMonto,
                                                                        .Factor = cSGPa.Factor,
                                                                        .TipoIns = 6
                                                                        })
                            End Sub)

        ' Payments with the same code, description, factor and type are merged and their amounts
        ' summed: two rows for one code of 10 and 15 become one of 25.
        oTr.lPays = (From cP As CydeTra.cPay In lPagos
                     Group By cP.PagoCod, cP.PagoDescrip, cP.IGTF, cP.Factor, cP.IntPDescrip, cP.TipoIns, cP.Tipo
                     Into Group, SumaMonto = Sum(cP.PagoMonto), SumaMontoMEx = Sum(cP.MontoMEx)
                     Select New CydeTra.cPay With {.PagoCod = PagoCod,
                                                          .PagoDescrip = PagoDescrip,
                                                          .IGTF = IGTF,
                                                          .Factor = Factor,
                                                          .MontoMEx = SumaMontoMEx,
                                                          .IntPDescrip = IntPDescrip,
                                                          .TipoIns = TipoIns,
                                                          .Tipo = Tipo,
                                                          .PagoMonto = SumaMonto}).ToList

        With oTr
            .CancelT = .lPays.Sum(Function(cP) cP.PagoMonto)
            ' Credit is whatever the two cancelled amounts leave unpaid: a total of 100 with
            ' CancelE 30 and CancelT 50 gives 20.
            .Credito = .MtoTotal - (.CancelE + .CancelT)

        End With

        ' Added after CancelT and Credito are computed, so this payment is not counted in either.
        If oPayment IsNot Nothing Then oTr.lPays.Add(oPayment)

        Return oTr
    End Function


    ''' <summary>
    ''' Splits the client's identity across custom fields using the digits of Credenciales(2):
    ''' positions 1, 2, 3, 5 and 6 choose the fields for ID type, ID, check digit, client class and
    ''' the Fax value. Any failure, such as a missing digit that cannot be converted, is logged and
    ''' gives a blank client.
    ''' </summary>
    Private Shared Function getDatosCliente(oClie As cSGCliente,
                                               oConfig As CydeTra.cConfig) As CydeTra.cClient

        Try
            Dim cTaxID As String = oConfig.oOtraFuenteDatos?.Credenciales(2)
            Dim sTax As String = Regex.Replace(Strings.Left(cTaxID, 15), My.Resources.regexEsNumeroMatch, "")

            ' The length checks use the raw setting while Mid reads the cleaned one; when a
            ' position is missing, Mid returns "", its conversion to Integer throws, and the Catch
            ' returns the blank client.
            Dim cTID As Integer = If(cTaxID.Length > 0, Mid(sTax, 1, 1), 0)
            Dim cClas As Integer = If(cTaxID.Length > 1, Mid(sTax, 2, 1), 0)
            Dim cDv As Integer = If(cTaxID.Length > 2, Mid(sTax, 3, 1), 0)
            Dim cTipoCli As Integer = If(cTaxID.Length > 4, Mid(sTax, 5, 1), 0)
            Dim cMunicipio As Integer = If(cTaxID.Length > 5, Mid(sTax, 6, 1), 0)

            Dim cID As String = ""
            Dim cClase As String = ""
            Dim cDigV As String = ""
            Dim cTCli As String = ""
            Dim cMunic As String = cDatasgeCliente(oClie, cMunicipio)

            ' When all three positions match, one field holds the three parts separated by dots:
            ' "A.123.4" gives ID type "A", ID "123" and check digit "4", or "-1" when there is no
            ' third part.
            If cTID = cClas And cClas = cDv And cTID = cDv Then
                Dim cLastSage As String() = Nothing
                cLastSage = cDatasgeCliente(oClie, cClas).Split("."c)

                cID = If(cLastSage.Count > 0, cLastSage(0), "")
                cClase = If(cLastSage.Count > 1, cLastSage(1), "")
                cDigV = If(cLastSage.Count > 2, cLastSage(2), "-1")

            ElseIf cTID = cClas Then
                Dim cLastSage As String() = Nothing
                cLastSage = cDatasgeCliente(oClie, cClas).Split("."c)
                cID = If(cLastSage.Count > 0, cLastSage(0), "")
                cClase = If(cLastSage.Count > 1, cLastSage(1), "")
                cDigV = cDatasgeCliente(oClie, cDv)
            ElseIf cClas = cDv Then
                cID = cDatasgeCliente(oClie, cTID)

                Dim cLast As String() = cDatasgeCliente(oClie, cClas).Split("."c)
                cClase = If(cLast.Count > 0, cLast(0), "")
                cDigV = If(cLast.Count > 1, cLast(1), "")
            Else
                cID = cDatasgeCliente(oClie, cTID)
                cClase = cDatasgeCliente(oClie, cClas)
                cDigV = cDatasgeCliente(oClie, cDv)
            End If

            cTCli = cDatasgeCliente(oClie, cTipoCli)

            Dim iTipoID3 As Short = 0
            Dim iTipoCliente As Integer = 0

            ' Maps the ID type to the client kind; any value not listed falls to 3, like VE_J.
            Select Case cID
                Case My.Resources.VE_V
                    iTipoCliente = 0
                Case My.Resources.VE_E
                    iTipoCliente = 0
                    iTipoID3 = 1
                Case My.Resources.VE_P
                    iTipoCliente = 1
                    iTipoID3 = 1
                Case My.Resources.VE_G
                    iTipoCliente = 2
                Case My.Resources.VE_J
                    iTipoCliente = 3
                Case Else
                    iTipoCliente = 3

            End Select

            ' ID3 takes the ID part, not the type. An empty check digit becomes -1 and an empty
            ' Fax value becomes 0.
            Return New CydeTra.cClient With {
                .ID3 = cClase,
                .Clase = cTCli,
                .TipoID3 = iTipoID3,
                .TipoCli = iTipoCliente,
                .DigitoVerificador = If(cDigV.Length > 0, cDigV, -1),
                .Fax = If(cMunic.Length > 0, cMunic, 0)
            }
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.NoValido06, ex.Message))
            Return New CydeTra.cClient With {
                .ID3 = "",
                .Clase = "",
                .TipoID3 = 0,
                .TipoCli = 0,
                .DigitoVerificador = 0}
        End Try


    End Function

    ''' <summary>
    ''' Returns custom field 1 to 5 by number, and "" for 0 or any other number, which turns an
    ''' unused layout digit into an empty value.
    ''' </summary>
    Private Shared Function cDatasgeCliente(oClie As cSGCliente, iCampo As Short) As String
        Select Case iCampo
            Case 1
                Return oClie.CustomField1
            Case 2
                Return oClie.CustomField2
            Case 3
                Return oClie.CustomField3
            Case 4
                Return oClie.CustomField4
            Case 5
                Return oClie.CustomField5
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Same choice as cDatasgeCliente but trimmed; the value must be non-null for Trim.
    ''' </summary>
    Private Shared Function cDatasgeItem(oItem As cSGItem, iCampo As Short) As String
        Select Case iCampo
            Case 1
                Return oItem.CustomField1.Trim
            Case 2
                Return oItem.CustomField2.Trim
            Case 3
                Return oItem.CustomField3.Trim
            Case 4
                Return oItem.CustomField4.Trim
            Case 5
                Return oItem.CustomField5.Trim
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' A row counts as extra description only when item, quantity and cost are all 0; any other row
    ''' gives "".
    ''' </summary>
    Private Shared Function cDatasgeDescripcion14(oDetalle As cSGDetalle) As String
        Return If((oDetalle.ItemRecordNumber = 0 And oDetalle.Quantity = 0 And oDetalle.UnitCost = 0),
                       oDetalle.RowDescription, "")
    End Function

    Private Shared Function cDatasgeDescuento14(oDetalle As cSGDetalle, sTipoFac As String) As Decimal
        ' For sTipoFacFch the quantity keeps its sign, so a row with quantity -1 is not a discount
        ' there; other types use the absolute value.
        Dim iCantidad = If(sTipoFac = My.Resources.sTipoFacFch, oDetalle.Quantity, Math.Abs(oDetalle.Quantity))

        ' Needs item 0, a quantity of at least 1, a negative cost and a description other than
        ' itemBlancoSAGE. Quantity -1 with cost -5 on another type gives 5, and a failed test
        ' gives 0.
        Return If((oDetalle.ItemRecordNumber = 0 And iCantidad >= 1 And oDetalle.UnitCost < 0 And UCase(oDetalle.RowDescription) <> UCase(My.Resources.itemBlancoSAGE)),
                           Math.Abs(oDetalle.UnitCost), 0)
    End Function

    Private Shared Function getDescuento(lDetalles As List(Of cSGDetalle)) As Decimal
        ' Only the first itemBlancoSAGE row with negative cost counts, with its sign dropped; with
        ' no such row the discount is 0.
        Dim cdes As cSGDetalle = lDetalles.Where(Function(cd) UCase(cd.RowDescription) = My.Resources.itemBlancoSAGE And cd.UnitCost < 0).FirstOrDefault
        Return If(Not cdes Is Nothing, Math.Abs(cdes.UnitCost), 0)
    End Function

    Private Shared Function cPagoSAGE(lDetalles As List(Of cSGDetalle)) As CydeTra.cPay
        ' The first row whose first six upper-case characters equal GroupHeader and whose cost is
        ' negative becomes a payment with TipoIns -7; with no such row the result is Nothing.
        Dim cPago As cSGDetalle = lDetalles.Where(Function(cd) Strings.Left(UCase(cd.RowDescription), 6) = My.Resources.GroupHeader And cd.UnitCost < 0).FirstOrDefault
        Return If(Not cPago Is Nothing, New CydeTra.cPay With {.PagoCod = cPago.RowDescription, .PagoMonto = Math.Abs(cPago.UnitCost), .TipoIns = -7}, Nothing)
    End Function

    ''' <summary>
    ''' The parameters have no types and are late bound. Kinds 1 and 3 take the full amount and 2, 4
    ''' and 5 take half, so kind 4 with 10.005 gives 5.0025. Another positive kind still returns a
    ''' payment of 0, and a kind or amount of 0 or less returns Nothing.
    ''' </summary>
    Private Shared Function cPagoSAGE(iTipo, mMonto) As CydeTra.cPay

        If iTipo > 0 And mMonto > 0 Then
            Dim mPago As Decimal = 0
            Select Case iTipo
                Case 1, 3
                    mPago = Math.Round(mMonto, 4)
                Case 2, 4, 5
                    mPago = Math.Round(mMonto / 2, 4)
            End Select
            Return New CydeTra.cPay With {
                        .PagoCod = String.Format(My.Resources.cIGTFCodigo, iTipo),
                        .PagoMonto = mPago,
                        .TipoIns = -7
                    }
        Else
            Return Nothing
        End If

    End Function

#End Region

End Class
