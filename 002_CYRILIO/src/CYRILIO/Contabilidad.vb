Imports Licensing

Namespace CYRILIO
#If False Then ' LicenseType stands twice, identically: the build uses the copy in cClases.vb.
''' <summary>
''' Defines the data shapes and the database access for accounting and license handling: a license
''' response record, a fixed list of file entries to download, and a DataAccess class of shared
''' functions. Most DataAccess functions load SQL text from StringTable into the shared
''' Database.Sql, often filling its placeholders from a cBuscar search object. They then run it
''' through Database or SharedResources.Connection right away. putSAZDATA and putZReport instead
''' pass their values as named parameters through ExecuteWithParameters.
''' putTransacionesLibrosAgrupadas chains a staging insert, a query, a clear and a final insert, so
''' those steps depend on their order.
''' </summary>
Public Class LicenseType
    Public Property Id As String
    Public Property Descrip As String
End Class
#End If

''' <summary>
''' Only carries license response values and the station list with its active count; it holds no
''' logic, so any checks on these fields happen where it is filled or read.
''' </summary>
Public Class cRespLicencia
    Public Property Country As String
    Public Property TaData As String
    Public Property RazonSocial As String
    Public Property IsDemo As Boolean
    Public Property FechaVenc As DateTime
    Public Property FechaCompilacion As DateTime
    Public Property FechaReg As DateTime
    Public Property LicCountry As String
    Public Property DiasLicencia As Integer
    Public Property Licencia As String
    Public Property Mensaje As String
    ''' <summary>
    ''' The brackets are needed because Error is a Visual Basic keyword.
    ''' </summary>
    Public Property [Error] As Integer
    Public Property IsClose As Boolean
    Public Property DatosCompletos As String

    Public Property StationList As List(Of BraneNix.DTO.TStationDTO)
    Public Property NroEstacionesActivas As Integer
End Class
Public Class ArchivosParaBajar
    ''' <summary>
    ''' Builds a new list on each call with twelve entries in a fixed order, each named from
    ''' StringTable. Only the sixth entry sets both Veri and Libr, and only the last sets Libr
    ''' alone. The rest keep False flags, a Peso of zero and a default Fecha.
    ''' </summary>
    Public Shared Function lArchivos() As List(Of cInfFile)
        Dim oL As New List(Of cInfFile)
        oL.Add(New cInfFile With {.Name = StringTable.GetString(27986)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28015)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28048)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28065)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28104)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(2903), .Veri = True, .Libr = True})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28133)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28198)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28221)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28268)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28317)})
        oL.Add(New cInfFile With {.Name = StringTable.GetString(28360), .Libr = True})
        Return oL
    End Function
End Class
''' <summary>
''' App, Peso and Fecha are never set by lArchivos, so they keep their defaults unless other code
''' assigns them.
''' </summary>
Public Class cInfFile
    Public Property Name As String
    Public Property App As Boolean
    Public Property Veri As Boolean
    Public Property Libr As Boolean
    Public Property Peso As Long
    Public Property Fecha As DateTime
End Class
Public Class DataAccess
    ''' <summary>
    ''' Expects the query to return at least one row, because Rows(0) on an empty result throws
    ''' instead of returning Nothing.
    ''' </summary>
    Public Shared Function getInfoSA() As DataRow
        Database.Sql = StringTable.GetString(28387)
        Return Database.QueryTable(StringTable.GetString(5512), False).Rows(0)
    End Function
    Public Shared Function getLibroG(b As cBuscar) As DataTable
        ' Only FechaDesde is used; it is turned into text with the StringTable format before it
        ' goes into the SQL.
        Dim sFecha As String = b.FechaDesde.ToString(StringTable.GetString(28661))
        Database.Sql = String.Format(StringTable.GetString(28674), sFecha)
        ' Copy returns a separate table with the same rows, so the caller can change it without
        ' touching the table QueryTable returned.
        Return Database.QueryTable(StringTable.GetString(5512), False).Copy
    End Function
    Public Shared Function getLibroXLS(oBuscar As cBuscar) As DataTable
        Dim sDesde As String = TextHelpers.FormatDateOne(oBuscar.FechaDesde)
        Dim sHasta As String = TextHelpers.FormatDateTwo(oBuscar.FechaHasta)
        Dim sWh As String = ""
        ' The serial filter is added only for a non-empty serial; otherwise sWh stays "" and the
        ' third placeholder adds nothing. A Nothing serial throws on Length, so callers must set
        ' at least an empty string.
        If oBuscar.sSerial.Length > 0 Then
            sWh = String.Format(StringTable.GetString(29530), oBuscar.sSerial)
        End If
        Database.Sql = String.Format(StringTable.GetString(29561), sDesde, sHasta, sWh)
        Return Database.QueryTable(StringTable.GetString(5512), False).Copy
    End Function
    Public Shared Function getSerial() As DataTable
        Database.Sql = StringTable.GetString(30791)
        Return Database.QueryTable(Database.Sql, False).Copy
    End Function
    Public Shared Function getTranDemo() As DataTable
        Database.Sql = StringTable.GetString(30884)
        ' Unlike getSerial, this returns the table from QueryTable directly, without Copy.
        Return Database.QueryTable(Database.Sql, False)
    End Function

    Public Shared Function getUltNroZ(b As cBuscar) As String
        Database.Sql = String.Format(StringTable.GetString(31352), b.sSerial)
        ' Adds 1 to the first cell and returns the sum as text through the String return type; for
        ' example, a stored 41 comes back as "42".
        Return Database.QueryTable(Database.Sql, False).Rows(0)(0) + 1
    End Function
    Public Shared Function getUltNro(b As cBuscar) As DataRow
        ' The second placeholder gets the index just before ZIndex; for example, a ZIndex of 42
        ' looks up 41.
        Database.Sql = String.Format(StringTable.GetString(31586), b.sSerial, b.ZIndex - 1)
        Return Database.QueryTable(Database.Sql, False).Rows(0)
    End Function
    Public Shared Function putCSerial(b As cBuscar) As Integer
        ' The serial fills both placeholders, {0} and {1}; the result is whatever ExecuteCommand
        ' reports.
        Database.Sql = String.Format(StringTable.GetString(32042), b.sSerial, b.sSerial)
        Return Database.ExecuteCommand(StringTable.GetString(5512), False)
    End Function
    Public Shared Function getUltZBema(b As cBuscar) As Date
        Database.Sql = String.Format(StringTable.GetString(32420), b.sSerial)
        ' The first cell of the first row is converted to Date through the return type.
        Return Database.QueryTable(Database.Sql, False).Rows(0)(0)
    End Function
    Public Shared Function getSAVersion() As Integer
        Database.Sql = StringTable.GetString(32658)
        ' Reads through SharedResources.Connection.Tabla rather than Database and converts the
        ' first cell to Integer.
        Return SharedResources.Connection.Tabla(Database.Sql)(0)(0)
    End Function
    ''' <summary>
    ''' No return type is declared, so callers receive the SAZDATA as Object.
    ''' </summary>
    Public Shared Function getSAZDATA()
        Database.Sql = StringTable.GetString(32743)
        Return Database.QuerySingleObject(Of SAZDATA)(Database.Sql)
    End Function
    Public Shared Function getTaxes() As TAXES
        Database.Sql = StringTable.GetString(33667)
        Return Database.QuerySingleObject(Of TAXES)(Database.Sql)
    End Function
    ''' <summary>
    ''' Also declared without a return type, so the result of ExecuteCommand comes back as Object;
    ''' the start and end dates use the two different date helpers.
    ''' </summary>
    Public Shared Function putRPTFPZRPRetenIVA(dtFechaD As Date, dtFechaH As Date)
        Database.Sql = String.Format(StringTable.GetString(34381), TextHelpers.FormatDateOne(dtFechaD), TextHelpers.FormatDateTwo(dtFechaH))
        Return Database.ExecuteCommand(Database.Sql, False)
    End Function
    ''' <summary>
    ''' Runs the statement and maps its single result row to RespSQL.
    ''' </summary>
    Public Shared Function putTAXES() As RespSQL
        Database.Sql = StringTable.GetString(35645)
        Return Database.QuerySingleObject(Of RespSQL)(Database.Sql)
    End Function
    Public Shared Function getTransacionesLibrosparaAgrupar(oBuscar As cBuscar) As List(Of cTransacionesLibrosAgrupadas)
        ' The dates go into String.Format as they are, so they take the default text form of the
        ' current culture, not the TextHelpers formats.
        Database.Sql = String.Format(StringTable.GetString(38109), oBuscar.FechaDesde, oBuscar.FechaHasta)
        Return Database.QueryList(Of cTransacionesLibrosAgrupadas)(Database.Sql)
    End Function
    Public Shared Function putTransacionesLibrosAgrupadas(lTransaciones As List(Of cTransacionesLibrosAgrupadas)) As Int64
        ' A JSON round trip turns the list into a DataTable whose columns follow the property
        ' names of cTransacionesLibrosAgrupadas.
        Dim eTemp As DataTable = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataTable)(Newtonsoft.Json.JsonConvert.SerializeObject(lTransaciones))
        Dim sTabTemp = StringTable.GetString(38677)
        ' The rows must reach the staging table first, because the query below reads from it.
        Database.BulkInsertRows(sTabTemp, eTemp, True)
        Database.Sql = StringTable.GetString(38720)
        Dim dt As DataTable = Database.QueryTable(Database.Sql, False)
        ' Clears the staging table for the next call; dt already holds the query result, so
        ' clearing it does not change dt.
        Database.DeleteTableData(StringTable.GetString(38677))
        ' The Int64 returned is the result of this final bulk insert only.
        Return Database.BulkInsertRows(StringTable.GetString(40730), dt, True)
    End Function

    ''' <summary>
    ''' Writes the SAZDATA fields the settings form edits; inserts the row when there is none yet.
    ''' </summary>
    Public Shared Function putSAZDATA(d As SAZDATA) As Integer
        ' One parameter set serves both the update and the insert below.
        Dim p As New Dictionary(Of String, Object) From {{"@Name", d.Name}, {"@Direc", d.Direc}, {"@TaxId", d.TaxId}, {"@Remoto", d.Remoto},
            {"@Sucu", d.Sucu}, {"@URL", d.URL}, {"@UserR", d.UserR}, {"@Pass", d.Pass}}
        ' The UPDATE has no WHERE, so it sets these columns on every row in the table.
        If CInt(SharedResources.Connection.Tabla("SELECT COUNT(*) FROM SAZDATA").Rows(0)(0)) > 0 Then
            Return ExecuteWithParameters("UPDATE SAZDATA SET Name = @Name, Direc = @Direc, TaxId = @TaxId, Remoto = @Remoto, Sucu = @Sucu, URL = @URL, UserR = @UserR, Pass = @Pass", p)
        End If
        Return ExecuteWithParameters("INSERT INTO SAZDATA (Name, Direc, TaxId, Remoto, Sucu, URL, UserR, Pass) VALUES (@Name, @Direc, @TaxId, @Remoto, @Sucu, @URL, @UserR, @Pass)", p)
    End Function

    ''' <summary>
    ''' Stores one Z report of the printer with this serial (the Z store the sales book reads).
    ''' </summary>
    Public Shared Function putZReport(serial As String, z As TfhkaNet.IF.VE.ReportData) As Integer
        ' Each ReportData property maps to a parameter named after its column, so columns and
        ' values line up by name.
        Dim p As New Dictionary(Of String, Object) From {{"@Serial", serial}, {"@NroZ", z.NumberOfLastZReport}, {"@FechaZ", z.ZReportDate},
            {"@FreeSalesTax", z.FreeSalesTax}, {"@GeneralRate1Sale", z.GeneralRate1Sale}, {"@GeneralRate1Tax", z.GeneralRate1Tax},
            {"@ReducedRate2Sale", z.ReducedRate2Sale}, {"@ReducedRate2Tax", z.ReducedRate2Tax}, {"@AdditionalRate3Sale", z.AdditionalRate3Sale},
            {"@AdditionalRate3Tax", z.AdditionalRate3Tax}, {"@FreeTaxDevolution", z.FreeTaxDevolution}, {"@GeneralRateDevolution", z.GeneralRateDevolution},
            {"@GeneralRateTaxDevolution", z.GeneralRateTaxDevolution}, {"@ReducedRateDevolution", z.ReducedRateDevolution},
            {"@ReducedRateTaxDevolution", z.ReducedRateTaxDevolution}, {"@AdditionalRateDevolution", z.AdditionalRateDevolution},
            {"@AdditionalRateTaxDevolution", z.AdditionalRateTaxDevolution}}
        Return ExecuteWithParameters("INSERT INTO FPZRP (Serial, NroZ, FechaZ, FreeSalesTax, GeneralRate1Sale, GeneralRate1Tax, ReducedRate2Sale, ReducedRate2Tax, AdditionalRate3Sale, AdditionalRate3Tax, FreeTaxDevolution, GeneralRateDevolution, GeneralRateTaxDevolution, ReducedRateDevolution, ReducedRateTaxDevolution, AdditionalRateDevolution, AdditionalRateTaxDevolution) " &
                                     "VALUES (@Serial, @NroZ, @FechaZ, @FreeSalesTax, @GeneralRate1Sale, @GeneralRate1Tax, @ReducedRate2Sale, @ReducedRate2Tax, @AdditionalRate3Sale, @AdditionalRate3Tax, @FreeTaxDevolution, @GeneralRateDevolution, @GeneralRateTaxDevolution, @ReducedRateDevolution, @ReducedRateTaxDevolution, @AdditionalRateDevolution, @AdditionalRateTaxDevolution)", p)
    End Function

    ''' <summary>
    ''' Runs new SQL with its values as parameters on the connector the program already hands its work to
    ''' (Conectar, which the connection settings point at the database).
    ''' </summary>
    Private Shared Function ExecuteWithParameters(sql As String, values As Dictionary(Of String, Object)) As Integer
        ' Flattens the dictionary into alternating names and values; for example, two entries
        ' become four items: "@Name", d.Name, "@Direc", d.Direc.
        Dim pairs As Object() = values.SelectMany(Function(kv) New Object() {kv.Key, kv.Value}).ToArray()
        ' Conectar.Ejecutar(sql, name, value, ...) runs the statement with its parameters: the rows it changed, -1 when it fails.
        Return SharedResources.Connection.Ejecutar(sql, pairs)
    End Function
End Class
''' <summary>
''' These four property names become the column names of the DataTable that
''' putTransacionesLibrosAgrupadas builds.
''' </summary>
Public Class cTransacionesLibrosAgrupadas
    Public Property TipoFac As String
    Public Property NumeroD As String
    Public Property TipoCli As Integer
    Public Property Grupo As Integer
End Class
End Namespace
