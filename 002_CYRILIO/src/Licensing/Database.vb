Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Newtonsoft.Json

Namespace Licensing
''' <summary>
''' Holds the program's shared database state and sends every statement either to the OleDb
''' Connection built from the connection file or, when OnConectar is set, to
''' SharedResources.Connection. LoadConnectionSettings or TryConnect must run first, because they
''' fill ServerName, DatabaseName, UserName, Password, ConnectionParts and Connection, and every
''' query, bulk copy and file sync reads those fields. Callers usually put a statement in the shared
''' Sql field and pass the entry 5512 sentinel, and the runners clear Sql afterwards. Failures set
''' HasError and are written to the log files. QueryTable, QuerySingleObject and QueryList then
''' either show a dialog or, when ShowMessages is off, end the process. Results come back as
''' DataTables, JSON-mapped objects or lists, XML text, or a per-company license report.
''' </summary>
Module Database
    ''' <summary>
    ''' Statement buffer shared by most methods here: set it, then call a runner with the entry 5512
    ''' sentinel. QueryTable, QuerySingleObject, QueryList, QueryResponse, ExecuteCommand and
    ''' TryExecuteCommand reset it to empty text after running.
    ''' </summary>
    Public Sql As String
    ''' <summary>
    ''' Set back to False at the start of each query or command runner and set to True when it
    ''' fails, so it describes only the most recent call.
    ''' </summary>
    Public HasError As Boolean = False
    Public RetryCount As Integer = 0
    Public StatusText As String
    ''' <summary>
    ''' Opened by LoadConnectionSettings or TryConnect. Every OleDb runner builds its command on it,
    ''' so it must be open before any of them runs while OnConectar is False.
    ''' </summary>
    Public Connection As System.Data.OleDb.OleDbConnection
    Private _adapter As System.Data.OleDb.OleDbDataAdapter
    Private _command As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Rebuilt from template 4983 with user, password, database and server each time a login is
    ''' loaded or tested.
    ''' </summary>
    Public ConnectionString As String = ""
    Public SelectedIndex As Integer = 0
    Public MaxRetries As Integer
    Public Password As String
    Public UserName As String
    Public DatabaseName As String
    Public DefaultDatabase As String
    Public ServerName As String
    Public LastError As String
    ''' <summary>
    ''' When False, failures are logged without dialogs. In QueryTable, QuerySingleObject, QueryList
    ''' and ConvertTableToList that setting ends the process instead of returning.
    ''' </summary>
    Public ShowMessages As Boolean = True
    ''' <summary>
    ''' Filled by BuildLicenseReport with one entry for each company whose license has fewer than 16
    ''' days left; non-empty text opens the expiry alert form.
    ''' </summary>
    Public ExpiryWarnings As String = ""
    ''' <summary>
    ''' Lowest day count seen by BuildLicenseReport, which sets it back to 999 before scanning the
    ''' companies.
    ''' </summary>
    Public MinDaysLeft As String = 0
    ''' <summary>
    ''' Captured once, when the module is first used; VerifyDatabase and LoadConnectionSettings
    ''' build their connection-file paths from it.
    ''' </summary>
    Public AppDirectory As String = System.IO.Directory.GetCurrentDirectory()
    Public IsDebug As Boolean
    Public PendingQuery As String = ""
    ''' <summary>
    ''' Holds server, password, user and database in that order, and is set together with the named
    ''' fields on each successful load.
    ''' </summary>
    Public ConnectionParts() As String
    ''' <summary>
    ''' Used by DownloadFileIfNeeded to fetch files that are missing.
    ''' </summary>
    Private WithEvents myWebClientDLL As New System.Net.WebClient()
    Private _companies As New List(Of CYRILIO.cEmpresas)
    ''' <summary>
    ''' True when the connection file names the SQLite stand-in of the ERP database: the statements then go
    ''' to Conectar (SharedResources.Connection), which the main window opens first; OleDb is not used.
    ''' </summary>
    Public OnConectar As Boolean = False

    ''' <summary>
    ''' The rows of a statement run by Conectar. Conectar logs a failure and answers a table without
    ''' columns: that is raised here, so the caller's own error handling runs as it does for OleDb.
    ''' </summary>
    Private Function ConectarTable(ByVal query As String) As DataTable
        Dim table As DataTable = SharedResources.Connection.Tabla(query)
        If table.Columns.Count = 0 Then Throw New DataException(query)
        table.TableName = "Table" ' the name a data adapter's Fill gives it (the Excel sales book names its sheet so)
        Return table
    End Function

    ''' <summary>
    ''' Runs a statement on Conectar: the rows it changed; a failure (negative) is raised as in ConectarTable.
    ''' </summary>
    Private Function ConectarExecute(ByVal query As String) As Integer
        Dim affected As Integer = SharedResources.Connection.Ejecutar(query)
        If affected < 0 Then Throw New DataException(query)
        Return affected
    End Function

    ''' <summary>
    ''' Loads the saved login, makes sure a connection file exists, and on success runs
    ''' DatabaseSetup.Initialize. On failure it logs, optionally shows a dialog and starts the
    ''' external configuration program, and then End stops the process, so whenever this returns the
    ''' result is True. The reload argument is passed through to LoadConnectionSettings.
    ''' </summary>
    Public Function VerifyDatabase(Optional reload As Boolean = False) As Boolean
        Dim loaded As Boolean = LoadConnectionSettings(reload)

        Dim configPath As String = AppDirectory & StringTable.GetString(4473)
        Dim configExists As Boolean = False
        ' A file name built from entry 4494 and the machine name takes precedence over the shared
        ' default, so each computer can keep its own connection file.
        If System.IO.File.Exists(AppDirectory & String.Format(StringTable.GetString(4494), My.Computer.Name)) Then configPath = AppDirectory & String.Format(StringTable.GetString(4494), My.Computer.Name)
        ' CreateEmptyFile uses FileMode.CreateNew, which throws if the file already exists, so it
        ' is only called after this check.
        If Not System.IO.File.Exists(configPath) Then CreateEmptyFile()
        configExists = System.IO.File.Exists(configPath)
        If loaded Then
            DatabaseSetup.Initialize()
        Else
            WriteLog(StringTable.GetString(4511), 1, True)
            If ShowMessages Then : Dim answer As MsgBoxResult = MsgBox(StringTable.GetString(4709), vbCritical + vbDefaultButton2, StringTable.GetString(4812)) : Dim configProcess As Process = Process.Start(AppDirectory & StringTable.GetString(4841)) : End If
            End
        End If
        Return loaded
    End Function

    ''' <summary>
    ''' Returns True once a login is loaded and the connection is open. When
    ''' SharedResources.Connection.EsSQLite is True, the login comes from that object's four-element
    ''' array and the result is its Conectado flag. Otherwise the last line of the connection file
    ''' is parsed. Any exception, whether from a parse index out of range or a failed Open, is
    ''' logged and gives False.
    ''' </summary>
    Public Function LoadConnectionSettings(Optional reload As Boolean = False) As Boolean
        Dim hasOpen As Boolean = False : Dim hasClose As Boolean = False : Dim hasBase64 As Boolean = False
        Dim hasSeparator As Boolean = False : Dim loaded As Boolean = False : Dim fileFound As Boolean = False
        Try
            ' The connection file of Conectar (CNXEvrara.UDL) names the SQLite stand-in: its login is this one.
            OnConectar = SharedResources.Connection.EsSQLite
            If OnConectar Then
                ' The source array is ordered server, database, user, password. ConnectionParts
                ' reorders it to server, password, user, database to match the OleDb path.
                Dim login() As String = SharedResources.Connection.sConexObnolia
                ServerName = login(0) : DatabaseName = login(1) : UserName = login(2) : Password = login(3) : DefaultDatabase = DatabaseName
                ConnectionParts = New String() {ServerName, Password, UserName, DatabaseName}
                Return SharedResources.Connection.Conectado
            End If
            Dim configPath As String = AppDirectory & StringTable.GetString(4473)
            If System.IO.File.Exists(AppDirectory & String.Format(StringTable.GetString(4494), My.Computer.Name)) Then configPath = AppDirectory & String.Format(StringTable.GetString(4494), My.Computer.Name)

            If Not System.IO.File.Exists(configPath) Then CreateEmptyFile() : fileFound = True
            If System.IO.File.Exists(configPath) Then
                fileFound = True
                ' The connection string is entry 4862 followed by the file path, so the file
                ' itself describes the provider and data source for the OleDb connection.
                Connection = New System.Data.OleDb.OleDbConnection(StringTable.GetString(4862) & configPath)
                Dim dbPath As String = configPath
                ' Splitting on carriage returns leaves one element after the final line break, so
                ' index Length - 2 is the last written line. A file with no carriage return gives
                ' index -1, which raises, and the Catch turns that into False.
                Dim lines As String = System.IO.File.ReadAllText(dbPath) : Dim allLines As String() = lines.Split(vbCr)
                Dim lastLine As String = allLines(allLines.Length - 2).Replace(StringTable.GetString(3196), "")
                hasOpen = lastLine.Contains(StringTable.GetString(4883))
                hasClose = lastLine.Contains(StringTable.GetString(4902))
                hasBase64 = lastLine.Contains(StringTable.GetString(4919))
                hasSeparator = lastLine.Contains(StringTable.GetString(4952))
                Dim firstPart() As String = Split(lastLine, StringTable.GetString(4977), 1)
                ' The line is cut into fields by separator 4977. Fields 1, 3, 4 and 5 each hold a
                ' key and a value split by 4980, with the value at index 1, so user, password,
                ' database and server must appear in that field order.
                Dim parts() As String = Split(lastLine, StringTable.GetString(4977))
                Dim userParts() As String = Split(parts(1), StringTable.GetString(4980))
                Dim passwordParts() As String = Split(parts(3), StringTable.GetString(4980))
                Dim databaseParts() As String = Split(parts(4), StringTable.GetString(4980))
                Dim serverParts() As String = Split(parts(5), StringTable.GetString(4980))
                UserName = userParts(1)
                Password = passwordParts(1)
                DatabaseName = databaseParts(1)
                DefaultDatabase = DatabaseName
                ServerName = serverParts(1)
                ' Open runs after the fields are assigned, so a failed Open still leaves the new
                ' user, password, database and server in the module fields.
                Connection.Open()
                ConnectionString = String.Format(StringTable.GetString(4983), UserName, Password, DatabaseName, ServerName)
                ConnectionParts = New String() {ServerName, Password, UserName, DatabaseName}
                loaded = True
            Else
                loaded = False
            End If
        Catch ex As Exception
            WriteLog(String.Format(StringTable.GetString(5104), ex.Message), 1, True)
            loaded = False : Return False
        End Try
        Return loaded
    End Function

    ''' <summary>
    ''' Replaces Connection with one built from the given login and opens it; the module fields
    ''' change only after Open succeeds. The result is True only when Open succeeds and database is
    ''' non-empty. On failure the error is logged and a dialog appears when both showError and
    ''' ShowMessages are set. VerifyDatabase then reloads the saved login, which ends the process if
    ''' that login cannot be loaded.
    ''' </summary>
    Public Function TryConnect(ByVal server As String, ByVal database As String, ByVal pwd As String, ByVal user As String, ByVal showError As Boolean) As Boolean
        Dim connected As Boolean = False
        Dim connText As String = String.Format(StringTable.GetString(5143), user, pwd, database, server)
        Connection = New OleDb.OleDbConnection(connText)
        Try
            Connection.Open()
            ServerName = server : DatabaseName = database : Password = pwd : UserName = user
            If database <> "" Then connected = True
            ConnectionString = String.Format(StringTable.GetString(4983), UserName, Password, DatabaseName, ServerName)
            ConnectionParts = New String() {ServerName, Password, UserName, DatabaseName}
            ' DatabaseSetup.Initialize runs against the newly opened database each time the
            ' connection switches; an exception from it lands in the same Catch as a failed Open.
            DatabaseSetup.Initialize()
        Catch ex As Exception
            LastError = StringTable.GetString(5359) & server & StringTable.GetString(5476) & database & StringTable.GetString(388)
            If showError And ShowMessages Then Dim answer As MsgBoxResult = MsgBox(ex.Message, vbCritical, StringTable.GetString(5483))
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
            WriteLog(LastError, 1, True) : Dim reloaded As Boolean = VerifyDatabase(False)
        End Try
        Return connected
    End Function

    ''' <summary>
    ''' Runs a query and returns a copy of the first result table. An empty query returns an empty
    ''' table without touching the database or clearing Sql. On failure it logs the statement and
    ''' the error, returns an empty table with HasError set, and ends the process when ShowMessages
    ''' is off, or when exitOnError is True after the dialog.
    ''' </summary>
    Public Function QueryTable(Optional ByVal query As String = "FAF", Optional ByVal exitOnError As Boolean = False) As System.Data.DataTable
        ' Passing the entry 5512 sentinel means running whatever statement the caller left in Sql.
        If query = StringTable.GetString(5512) Then query = Sql
        HasError = False

        Dim dataSetResult As New DataSet() : Dim result As New DataTable()
        If query <> "" Then
            Try
                If OnConectar Then
                    result = ConectarTable(query)
                Else
                ' OleDb queries get a 600-second command timeout.
                _command = New System.Data.OleDb.OleDbCommand(query, Connection) : _command.CommandTimeout = 600
                ' Only the first table of the filled DataSet is returned, so any further result
                ' sets of a batch are dropped.
                _adapter = New System.Data.OleDb.OleDbDataAdapter(_command) : Dim filled As Integer = _adapter.Fill(dataSetResult) : result = dataSetResult.Tables(0).Copy()
                End If
            Catch ex As Exception
                Dim serverInfo As String = StringTable.GetString(5519) & ServerName & StringTable.GetString(5522) & DatabaseName
                Debug.Print(query) : result = New DataTable() : WriteLogFile(String.Format(StringTable.GetString(5527), query, StringTable.GetString(3196), StringTable.GetString(3196), ex.Message, StringTable.GetString(3196)))
                WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
                WriteLog(String.Format(StringTable.GetString(5566), serverInfo, ex.Message), 1, True)
                If ShowMessages Then : Dim answer As MsgBoxResult = MsgBox(String.Format(StringTable.GetString(5583), serverInfo, StringTable.GetString(3196), ex.Message), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString(5602)) : Else : End : End If : HasError = True : If exitOnError Then End
            End Try : Sql = ""
        End If
        Return result.Copy
    End Function

    ''' <summary>
    ''' Looks name up in the list from query 5623, using a Select filter made of entry 5666, the
    ''' name and entry 5691. When the name is absent and equals entry 5694, statement 5731 runs to
    ''' create it; any other missing name is only logged. The result reflects the lookup alone, so
    ''' it is False even right after the creation step.
    ''' </summary>
    Public Function RecordExists(ByVal name As String) As Boolean
        Dim found As Boolean = False : Dim databases As DataTable = QueryTable(StringTable.GetString(5623), False) : Dim matches() As DataRow = QueryTable(StringTable.GetString(5623), False).Copy.Select(StringTable.GetString(5666) & name & StringTable.GetString(5691))
        If matches.Length > 0 Then
            found = True
        Else
            Select Case name
                Case StringTable.GetString(5694).ToString
                    Sql = StringTable.GetString(5731)
                    Dim created As Integer = ExecuteCommand(StringTable.GetString(5512), False)
                Case Else
                    WriteLog(StringTable.GetString(6029), 1, True)
            End Select
        End If
        Return found
    End Function

    ''' <summary>
    ''' Maps a single-row result onto T through ConvertTableToObject. Zero rows, several rows or a
    ''' failure all give a fresh New T(), so only HasError tells a failure apart from an empty
    ''' result. As in QueryTable, a failure ends the process when ShowMessages is off.
    ''' </summary>
    Public Function QuerySingleObject(Of T As New)(ByVal query As String)
        If query = StringTable.GetString(5512) Then query = Sql
        Dim dataSetResult As New DataSet() : Dim table As New DataTable() : HasError = False : Dim result = Nothing
        Try
            If OnConectar Then
                dataSetResult.Tables.Add(ConectarTable(query))
            Else
            _command = New System.Data.OleDb.OleDbCommand(query, Connection) : _command.CommandTimeout = 600
            _adapter = New System.Data.OleDb.OleDbDataAdapter(_command) : Dim filled As Integer = _adapter.Fill(dataSetResult)
            End If
            ' Exactly one row is required because ConvertTableToObject turns a one-element JSON
            ' array into an object; a result with 3 rows takes the New T() branch.
            If dataSetResult.Tables(0).Rows.Count = 1 Then result = ConvertTableToObject(Of T)(dataSetResult.Tables(0).Copy()) Else result = New T()
        Catch ex As Exception
            result = New T()
            Dim serverInfo As String = String.Format(StringTable.GetString(6086), ServerName, DatabaseName)
            WriteLogFile(String.Format(StringTable.GetString(5527), query, StringTable.GetString(3196), StringTable.GetString(3196), ex.Message, StringTable.GetString(3196)))
            WriteLog(serverInfo & StringTable.GetString(6105) & ex.Message, 1, True)
            WriteLog(ex.StackTrace, 1, True)
            If ShowMessages Then : MsgBox(serverInfo & StringTable.GetString(3196) & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString(6110)) : Else : End : End If : HasError = True
        End Try : Sql = "" : Return result
    End Function

    ''' <summary>
    ''' Ejecuta una consulta SQL y devuelve un List
    ''' </summary>
    Public Function QueryList(Of T As New)(ByVal query As String)
        If query = StringTable.GetString(5512) Then query = Sql
        HasError = False : Dim dataSetResult As New DataSet() : Dim table As New DataTable() : Dim result As Object = New List(Of T)
        Try
            If OnConectar Then
                dataSetResult.Tables.Add(ConectarTable(query))
            Else
            _command = New System.Data.OleDb.OleDbCommand(query, Connection) : _command.CommandTimeout = 600
            _adapter = New System.Data.OleDb.OleDbDataAdapter(_command) : Dim filled As Integer = _adapter.Fill(dataSetResult)
            End If
            ' Rows become JSON through Newtonsoft's DataTable converter and are read back as
            ' List(Of T), so columns match T's members by name, and by default columns with no
            ' matching member are ignored.
            Dim json As String = JsonConvert.SerializeObject(dataSetResult.Tables(0).Copy()) : result = JsonConvert.DeserializeObject(Of List(Of T))(json)
            If result.Count = 0 Then result = New List(Of T)
        Catch ex As Exception
            result = New List(Of T)
            Dim serverInfo As String = String.Format(StringTable.GetString(6086), ServerName, DatabaseName)
            WriteLogFile(String.Format(StringTable.GetString(5527), query, StringTable.GetString(3196), StringTable.GetString(3196), ex.Message, StringTable.GetString(3196)))
            WriteLog(String.Format(StringTable.GetString(5566), serverInfo, ex.Message), 1, True)
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)

            ' There is no exitOnError here, but the process still ends when ShowMessages is off.
            If ShowMessages Then : MsgBox(String.Format(StringTable.GetString(5583), serverInfo, StringTable.GetString(3196), ex.Message), MsgBoxStyle.Critical, StringTable.GetString(6140)) : Else : End : End If : HasError = True
        End Try : Sql = "" : Return result
    End Function

    ''' <summary>
    ''' Replaces every entry 7207 in the statement with entry 7240, wraps the result in template
    ''' 6161, then maps the first returned row onto the response. The response starts flagged as an
    ''' error with message 7279, and only a successfully read row replaces that default. A thrown
    ''' exception sets the message to entry 7306 plus the exception text. Errors are always logged,
    ''' and a dialog appears only when showMessage is set; ShowMessages is not consulted.
    ''' </summary>
    Public Function QueryResponse(ByVal query As String, ByVal showMessage As Boolean) As CYRILIO.RespTran
        Dim dataSetResult As New DataSet() : Dim table As New DataTable() : query += ""
        query = String.Format(StringTable.GetString(6161), query.ToString.Replace(StringTable.GetString(7207), StringTable.GetString(7240)))
        HasError = False
        Dim response As New CYRILIO.RespTran() : response.EsError = True : response.ErrorMsg = StringTable.GetString(7279) : response.ErrorLine = 0 : response.NUMEROD = ""
        Try
            If OnConectar Then
                dataSetResult.Tables.Add(ConectarTable(query))
            Else
            _command = New System.Data.OleDb.OleDbCommand(query, Connection) : _command.CommandTimeout = 600
            _adapter = New System.Data.OleDb.OleDbDataAdapter(_command) : Dim filled As Integer = _adapter.Fill(dataSetResult)
            End If
            response = ConvertTableToObject(Of CYRILIO.RespTran)(dataSetResult.Tables(0).Copy())
        Catch ex As Exception
            response.EsError = True : response.ErrorMsg = StringTable.GetString(7306) & ex.Message
        End Try
        If response.EsError Then
            Dim serverInfo As String = String.Format(StringTable.GetString(6086), ServerName, DatabaseName)
            Dim detail As String = String.Format(StringTable.GetString(5527), query, StringTable.GetString(3196), StringTable.GetString(3196), response.ErrorMsg, StringTable.GetString(3196))
            WriteLogFile(detail) : WriteLog(serverInfo & StringTable.GetString(6105) & response.ErrorMsg, 1, True)
            If showMessage Then Dim answer As MsgBoxResult = MsgBox(serverInfo & StringTable.GetString(3196) & response.ErrorMsg, MsgBoxStyle.Critical, StringTable.GetString(7337))
        End If
        Sql = "" : Return response
    End Function

    ''' <summary>
    ''' Converts a single-row table into T by JSON; callers pass a table holding exactly one row.
    ''' </summary>
    Public Function ConvertTableToObject(Of T As New)(ByVal table As DataTable)
        Dim result = Nothing : Dim json As String = JsonConvert.SerializeObject(table.Copy()).ToString
        ' Newtonsoft writes a table as a JSON array, so cutting the first and last characters
        ' turns [{"Id":5}] into {"Id":5}, which deserializes as one object.
        json = Mid(json, 2, json.Length - 2)
        result = JsonConvert.DeserializeObject(Of T)(json)

        Return result
    End Function

    ''' <summary>
    ''' Converts every row to T by a JSON round trip. On failure the user sees a dialog and gets an
    ''' empty list, or the process ends when ShowMessages is off.
    ''' </summary>
    Public Function ConvertTableToList(Of T As New)(ByVal table As DataTable)
        Dim result = New List(Of T)
        Try
            Dim json = JsonConvert.SerializeObject(table.Copy())
            result = JsonConvert.DeserializeObject(Of List(Of T))(json)
        Catch ex As Exception
            If ShowMessages Then : Dim answer As MsgBoxResult = MsgBox(String.Format(StringTable.GetString(7364), StringTable.GetString(3196), ex.Message), MsgBoxStyle.Critical, StringTable.GetString(6140)) : Else : End : End If : result = New List(Of T)
        End Try : Return result
    End Function

    ''' <summary>
    ''' Runs a non-query and returns the number of rows affected; an empty statement runs nothing
    ''' and returns 0. A failure is logged, shown in a dialog when ShowMessages is on, sets
    ''' HasError, returns 0, and ends the process only when exitOnError is True. Sql is cleared on
    ''' every path.
    ''' </summary>
    Public Function ExecuteCommand(Optional ByVal query As String = "FAF", Optional ByVal exitOnError As Boolean = False) As Integer
        If query = StringTable.GetString(5512) Then query = Sql
        HasError = False
        Dim affected As Integer
        Try
            If query <> "" And OnConectar Then
                affected = ConectarExecute(query)
            ElseIf query <> "" Then
                ' Non-queries get a 6000-second timeout, ten times the 600 seconds used by the
                ' query runners.
                _command = New System.Data.OleDb.OleDbCommand(query, Connection) With {.CommandTimeout = 6000}
                affected = _command.ExecuteNonQuery()
            End If
        Catch ex As Exception
            Dim serverInfo As String = String.Format(StringTable.GetString(6086), ServerName, DatabaseName)
            Debug.Print(query)
            ' Left keeps at most 60 characters, so a 200-character provider message is logged as
            ' its first 60; the full text still reaches the stack-trace log line and the dialog.
            WriteLogFile(String.Format(StringTable.GetString(7391), query, StringTable.GetString(3196), Left(ex.Message, 60)))
            WriteLog(serverInfo & StringTable.GetString(6105) & Left(ex.Message, 60), 1, True)
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
            If ShowMessages Then
                MsgBox(serverInfo & StringTable.GetString(3196) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(7414))
            Else
            End If
            HasError = True : affected = 0
            If exitOnError Then End
        End Try : Sql = ""
        Return affected
    End Function

    ''' <summary>
    ''' Executes the statement the same way as ExecuteCommand but answers True or False, and never
    ''' shows a dialog or ends the process. There is no empty-statement check here, and Sql is
    ''' cleared on both outcomes.
    ''' </summary>
    Public Function TryExecuteCommand(ByVal query As String) As Boolean
        If query = StringTable.GetString(5512) Then query = Sql
        HasError = False
        Try
            Dim affected As Integer
            If OnConectar Then
                affected = ConectarExecute(query)
            Else
            _command = New System.Data.OleDb.OleDbCommand(query, Connection) With {.CommandTimeout = 6000}
            affected = _command.ExecuteNonQuery()
            End If
            Sql = "" : Return True
        Catch ex As Exception
            Dim serverInfo As String = String.Format(StringTable.GetString(6086), ServerName, DatabaseName)
            Debug.Print(query) : WriteLogFile(String.Format(StringTable.GetString(7391), query, StringTable.GetString(3196), Left(ex.Message, 60))) : WriteLog(String.Format(StringTable.GetString(5566), serverInfo, Left(ex.Message, 60)), 1, True)
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
            Sql = "" : Return False
        End Try
    End Function

    ''' <summary>
    ''' Devuelve el numero de registros que se agregaron
    ''' </summary>
    Public Function BulkInsertRows(ByVal tableName As String, ByVal table As DataTable, Optional ByVal recreate As Boolean = False) As Long
        ' SqlClient login text assembled from the four login fields, with entries 4952, 7435, 7470
        ' and 7543 between them; the bulk copy uses this, not Connection.
        Dim connText As String = StringTable.GetString(4952) & ServerName & StringTable.GetString(7435) & DatabaseName & StringTable.GetString(7470) & UserName & StringTable.GetString(7543) & Password
        Dim added As Double = 0
#Disable Warning BC42016
        ' An empty table returns 0 without touching the database, even when recreate is True.
        If table.Rows.Count > 0 Then
            ' With recreate, DeleteTableData runs first. Then template 7562, which takes the table
            ' name three times, is extended with one line per DataColumn, and the result runs
            ' through ExecuteCommand.
            If recreate Then
                DeleteTableData(tableName)
                Dim script As String = "" : script = String.Format(StringTable.GetString(7562), tableName, tableName, tableName)

                For columnIndex As Integer = 0 To table.Columns.Count - 1
                    Dim columnType As String = ""
                    ' Each column's .NET type name picks a SQL type, and types that match no case
                    ' get entry 8117, the same as the first case. The first column line starts
                    ' with entry 8269 and every later one with 391.
                    Select Case table.Columns(columnIndex).DataType.Name
                        Case StringTable.GetString(7998), StringTable.GetString(8011) : columnType = StringTable.GetString(8117)
                        Case StringTable.GetString(8024), StringTable.GetString(8035), StringTable.GetString(8046) : columnType = StringTable.GetString(8152)
                        Case StringTable.GetString(8057), StringTable.GetString(8072) : columnType = StringTable.GetString(8167)
                        Case StringTable.GetString(8085) : columnType = StringTable.GetString(8204)
                        Case StringTable.GetString(8102) : columnType = StringTable.GetString(8229)
                        Case Else : columnType = StringTable.GetString(8117)
                    End Select
                    script = script & String.Format(StringTable.GetString(8244), If(columnIndex = 0, StringTable.GetString(8269), StringTable.GetString(391)), table.Columns(columnIndex).ColumnName, columnType) & StringTable.GetString(3196)
                Next
                script = script & StringTable.GetString(8272)
                ExecuteCommand(script, False)
            End If

            ' In SQLite mode the rows and the recreate flag go to BuilkTb after the recreate step
            ' above, and its count is returned directly.
            If OnConectar Then Return SharedResources.Connection.BuilkTb(tableName, table, recreate)
            Using connection As SqlClient.SqlConnection = New SqlClient.SqlConnection(connText)
                connection.Open()
                Using bulkCopy As New SqlClient.SqlBulkCopy(connection)
                    bulkCopy.DestinationTableName = StringTable.GetString(8305) & tableName
                    ' Counts rows before and after the copy and returns the difference, so 120
                    ' before and 170 after gives 50. A failed WriteToServer is logged and flagged,
                    ' but the second count still runs and reflects whatever rows reached the
                    ' table.
                    Dim countCommand As New SqlClient.SqlCommand(StringTable.GetString(8314) & tableName, connection) : Dim countBefore As Long = 0
                    Dim countAfter As Long
                    Try
                        countBefore = Convert.ToInt32(countCommand.ExecuteScalar())
                        bulkCopy.WriteToServer(table)
                    Catch ex As Exception
                        HasError = True
                        WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
                        If ShowMessages Then : Dim answer As MsgBoxResult = MsgBox(ex.Message) : Else : End If
                    End Try
                    countAfter = Convert.ToInt32(countCommand.ExecuteScalar())
                    added = countAfter - countBefore
                End Using
            End Using
        End If : Return added
#Enable Warning BC42016
    End Function

    ''' <summary>
    ''' Builds the statement from template 8478 when writeMode is True, or from 8365 otherwise, each
    ''' filled with objectName and fileName. Failures are swallowed without logging and give False.
    ''' </summary>
    Public Function TryRunStatement(ByVal objectName As String, ByVal fileName As String, Optional ByVal writeMode As Boolean = True) As Boolean
        Try
            Dim affected As Integer : Dim statement As String = If(writeMode, String.Format(StringTable.GetString(8478), objectName, fileName), String.Format(StringTable.GetString(8365), objectName, fileName))
            If OnConectar Then Return ConectarExecute(statement) >= 0
            _command = New System.Data.OleDb.OleDbCommand(statement, Connection) With {.CommandTimeout = 6000}
            affected = _command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads one row from query 8581 and derives the prefix as entry 8743 followed by the stored
    ''' prefix. A stored prefix of length 1 is first expanded through template 8746, while one of
    ''' length 3 is appended unchanged. The connection text is template 8755, filled with the
    ''' database name and that full prefix.
    ''' </summary>
    Public Function BuildAccountingConnection() As CYRILIO.ContabCnx
        Sql = StringTable.GetString(8581)
        Dim source As CYRILIO.ContabCnx = QuerySingleObject(Of CYRILIO.ContabCnx)(Sql)
        Dim prefixStart As String = StringTable.GetString(8743) : Dim prefixEnd As String = If(source.Prefijo.Length <> 1, source.Prefijo, String.Format(StringTable.GetString(8746), source.Prefijo))
        Dim fullPrefix As String = prefixStart & prefixEnd
        Dim result As New CYRILIO.ContabCnx() : result.Server = source.Server : result.DatabaseName = source.DatabaseName : result.Prefijo = fullPrefix : result.Periodo = source.Periodo : result.ConnectionString = String.Format(StringTable.GetString(8755), source.DatabaseName, fullPrefix)
        Return result
    End Function

    ''' <summary>
    ''' Round-trips any object through JSON into a DataTable, so value must serialize as an array of
    ''' flat objects for Newtonsoft's DataTable converter to accept it.
    ''' </summary>
    Public Function ObjectToTable(ByVal value As Object) As DataTable
        Return JsonConvert.DeserializeObject(Of DataTable)(JsonConvert.SerializeObject(value))
    End Function

    ''' <summary>
    ''' Renames the caller's table to tableName, and the rename stays on that table. A copy goes
    ''' into a data set named by entry 8778, and the serialized data set replaces any existing file
    ''' at path.
    ''' </summary>
    Public Sub SaveTableAsJson(ByVal tableName As String, ByVal path As String, ByVal table As DataTable)
        Dim dataSetResult As New DataSet(StringTable.GetString(8778)) : table.TableName = tableName : dataSetResult.Tables.Add(table.Copy) : Dim writer As New StreamWriter(path) : Dim json As String = JsonConvert.SerializeObject(dataSetResult.Copy()) : writer.WriteLine(json) : writer.Flush() : writer.Close()
    End Sub

    ''' <summary>
    ''' Serializes like SaveTableAsJson but keeps the table's own name, returns the text and also
    ''' prints it to the debug output.
    ''' </summary>
    Public Function TableToJson(ByVal dataSetName As String, ByVal table As DataTable) As String
        Dim dataSetResult As New DataSet(dataSetName) : Dim json As String = "" : dataSetResult.Tables.Add(table.Copy) : json = JsonConvert.SerializeObject(dataSetResult.Copy()) : Debug.Print(json) : Return json
    End Function

    ''' <summary>
    ''' Writes content plus a line break to a file in the current directory, named by fileName
    ''' between entries 419 and 8793, replacing earlier contents.
    ''' </summary>
    Public Sub WriteTextFile(ByVal content As String, ByVal fileName As String)
        Dim path As String = System.IO.Directory.GetCurrentDirectory() & StringTable.GetString(419) & fileName & StringTable.GetString(8793) : Dim unused As String = Nothing : Dim writer As New StreamWriter(path) : writer.WriteLine(content) : writer.Flush() : writer.Close()
    End Sub

    ''' <summary>
    ''' This routine and the three after it each fill Sql from their own template with the table
    ''' name twice and run it through ExecuteCommand with exitOnError False. Failures follow
    ''' ExecuteCommand's rules and never end the process.
    ''' </summary>
    Public Sub DeleteTableData(ByVal tableName As String)
        Sql = String.Format(StringTable.GetString(8802), tableName, tableName) : Dim affected As Integer = ExecuteCommand(StringTable.GetString(5512), False)
    End Sub

    Public Sub DeleteCompanyRecords(ByVal tableName As String)
        Sql = String.Format(StringTable.GetString(9074), tableName, tableName) : Dim affected As Integer = ExecuteCommand(StringTable.GetString(5512), False)
    End Sub

    Public Sub PurgeRecords(ByVal tableName As String)
        Sql = String.Format(StringTable.GetString(9302), tableName, tableName) : ExecuteCommand(StringTable.GetString(5512), False)
    End Sub

    Public Sub ClearRecords(ByVal tableName As String)
        Sql = String.Format(StringTable.GetString(9474), tableName, tableName) : ExecuteCommand(StringTable.GetString(5512), False)
    End Sub

    ''' <summary>
    ''' Returns the first cell of query 9786, built from the filter and the table name, as a
    ''' Boolean. A non-empty filter gets entry 388 appended first, and an empty filter stays empty.
    ''' A query that returns no rows raises to the caller, because Rows(0) is read directly.
    ''' </summary>
    Public Function QueryFlag(ByVal tableName As String, Optional ByVal filter As String = "") As Boolean
        filter = filter & If(filter.Length > 0, StringTable.GetString(388), "") : Sql = String.Format(StringTable.GetString(9786), filter, tableName) : Return QueryTable(StringTable.GetString(5512), False).Rows(0)(0)
    End Function

    ''' <summary>
    ''' Returns the first cell of query 9984, built with AppGlobals._backupFolder, or 0 when no row
    ''' comes back. A stored 9999 is reported as 99, while 42 stays 42.
    ''' </summary>
    Public Function GetNextSequence() As Integer
        Dim result As Integer = 0 : Sql = String.Format(StringTable.GetString(9984), AppGlobals._backupFolder) : Dim table As DataTable = QueryTable(Sql, False)
        If Not (table.Rows.Count < 1) Then result = If(table(0)(0) = 9999, 99, table(0)(0))
        Return result
    End Function

    ''' <summary>
    ''' Lists names with query 10079 and drops each one through TryDropTable. For each successful
    ''' drop it appends a copy of template with the entry 10181 placeholder replaced by that name.
    ''' Entry 10146 goes only between copies, so two successful drops give copy, separator, copy.
    ''' The combined script runs once through QueryTable, and with no successful drops the script is
    ''' empty and nothing is sent.
    ''' </summary>
    Public Sub ApplyRowUpdates(ByVal template As String)
        Dim triggers As DataTable : triggers = QueryTable(StringTable.GetString(10079), False)
        Dim script As String = "" : Dim hasPrevious As Boolean = False
        For Each row In triggers.Rows
            ' The first column is split on entry 391 and index 1 is used as the name, so each
            ' value needs at least two parts.
            Dim parts() As String = Split(row(0), StringTable.GetString(391))
            Dim dropped As Boolean = True : dropped = TryDropTable(parts(1))
            Select Case dropped
                Case True
                    If hasPrevious Then script += StringTable.GetString(10146)
                    script += template.Replace(StringTable.GetString(10181), parts(1))
                    hasPrevious = True
            End Select
        Next
        Dim result As DataTable : result = QueryTable(script, False)
    End Sub

    ''' <summary>
    ''' Sends tableName between entries 10214 and 10265 and reports whether it ran without error;
    ''' errors are not logged.
    ''' </summary>
    Public Function TryDropTable(ByVal tableName As String) As Boolean
        Try
            Dim affected As Integer
            If OnConectar Then Return ConectarExecute(StringTable.GetString(10214) & tableName & StringTable.GetString(10265)) >= 0
            _command = New System.Data.OleDb.OleDbCommand(StringTable.GetString(10214) & tableName & StringTable.GetString(10265), Connection) With {.CommandTimeout = 6000}
            affected = _command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a local path in the current directory and a remote address from name, checks for the
    ''' local file and for a database row via query 10402, and downloads over the local path only
    ''' when needed. Download errors are logged with the name and otherwise ignored.
    ''' </summary>
    Public Sub DownloadFileIfNeeded(ByVal name As String, Optional ByVal force As Boolean = False)
        Dim tableExists As Boolean = False : Dim fileExists As Boolean = False
        Dim localPath As String = String.Format(StringTable.GetString(10296), System.IO.Directory.GetCurrentDirectory(), name) : Dim remoteUrl As String = String.Format(StringTable.GetString(10319), name)
        If System.IO.File.Exists(localPath) Then fileExists = True
        Sql = String.Format(StringTable.GetString(10402), name)
        If QueryTable(Sql, False).Rows.Count > 0 Then tableExists = True
        Try
            ' Not binds tighter than And, and And tighter than Or, so this reads as (no row and no
            ' local file) or force. An existing file with no row skips the download unless force
            ' is True.
            If Not tableExists And Not fileExists Or force Then
                myWebClientDLL.DownloadFile(New Uri(remoteUrl), localPath)
            End If
        Catch ex As Exception
            WriteLog(String.Format(StringTable.GetString(10552), name), 1, True)
        End Try
    End Sub

    ''' <summary>
    ''' True and False in options become their text forms, which are replaced by entries 10617 and
    ''' 4382. The text is then padded on the right with zeros to 30 characters, so 12 characters
    ''' gain 18 zeros, and longer text is left as it is. Template 10620 takes code and the backup
    ''' folder twice each, and the statement runs through ExecuteCommand.
    ''' </summary>
    Public Function ExecuteWithPadding(ByVal code As String, ByVal options As String)
        options = options.Replace(True, StringTable.GetString(10617)).Replace(False, StringTable.GetString(4382)).PadRight(30, "0")
        Sql = String.Format(StringTable.GetString(10620), code, AppGlobals._backupFolder, options, AppGlobals._backupFolder, code)
        Return ExecuteCommand(Sql, False)
    End Function

    ''' <summary>
    ''' Stores a text file from the current directory in a database table when the file is newer
    ''' than the stored copy. It makes sure table 11118 exists, then takes a version from query
    ''' 12708. With useBackup it takes the version from 12840, falling back to 12990, and targets
    ''' table 13418. A newer file replaces the stored row through a parameterized SqlClient insert
    ''' that carries the file bytes.
    ''' </summary>
    Public Sub SyncFileToDatabase(ByVal name As String, Optional ByVal useBackup As Boolean = False, Optional ByVal buildNumber As Long = CLng(9000603))
        Dim tableName As String = StringTable.GetString(11118)
        If Not QueryFlag(StringTable.GetString(11118), "") Then
            Sql = StringTable.GetString(11131)
            Dim created As Integer = ExecuteCommand(StringTable.GetString(5512), False)
        End If
        Dim version As Integer = 0
        If Not useBackup Then
            If QueryFlag(StringTable.GetString(12695), "") Then
                Sql = StringTable.GetString(12708)
                Dim versions As DataTable = QueryTable(StringTable.GetString(5512), False)
                If versions.Rows.Count > 0 Then version = versions.Rows(0)(0)
            End If
        Else
            If QueryFlag(StringTable.GetString(12827), "") Then
                Sql = StringTable.GetString(12840)
                Dim versions As DataTable = QueryTable(Sql, False)
                If versions.Rows.Count > 0 Then version = versions(0)(0)
                If versions.Rows.Count = 0 Then
                    Sql = StringTable.GetString(12990) : Dim fallback As DataTable = QueryTable(StringTable.GetString(5512), False)
                    If fallback.Rows.Count > 0 Then version = fallback.Rows(0)(0)
                End If : tableName = StringTable.GetString(13418)
            End If
        End If
        ' lastUpdate starts at the date in entry 13431 and changes only when the stored-date query
        ' returns a row, so a file never stored before is compared with that starting value.
        Dim lastUpdate As Date = CDate(StringTable.GetString(13431))
        Sql = String.Format(StringTable.GetString(13474), tableName, name, tableName, name)
        Dim dates As DataTable = QueryTable(Sql, False)
        If dates.Rows.Count > 0 Then lastUpdate = Format(dates.Rows(0)(0), StringTable.GetString(13808))
        Dim filePath As String = System.IO.Directory.GetCurrentDirectory() & StringTable.GetString(419) & name & StringTable.GetString(13849)
        If System.IO.File.Exists(filePath) Then
            Dim fileDate As Date = Format(FileDateTime(filePath), StringTable.GetString(13808))
            Dim content As String = File.ReadAllText(filePath)
            Dim adjusted As String = content
            ' Only a buildNumber of 9000604 or higher applies the case-insensitive regex rewrite;
            ' the default 9000603 stores the text unchanged.
            If buildNumber >= 9000604 Then adjusted = Regex.Replace(content, StringTable.GetString(13858), StringTable.GetString(13875), RegexOptions.IgnoreCase)
            ' Encoding.ASCII turns each non-ASCII character into a question mark, so the stored
            ' bytes are the 7-bit form of the text.
            Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(adjusted)
            ' Only a strictly newer file date triggers the delete and insert; an equal date keeps
            ' the stored copy.
            If fileDate > lastUpdate Then
                Dim deleted As Integer = ExecuteCommand(StringTable.GetString(13900) & tableName & StringTable.GetString(13919) & name & StringTable.GetString(13958), False)
                Using connection As SqlClient.SqlConnection = New SqlClient.SqlConnection(StringTable.GetString(4952) & ServerName & StringTable.GetString(7435) & DatabaseName & StringTable.GetString(7470) & UserName & StringTable.GetString(7543) & Password)
                    Sql = String.Format(StringTable.GetString(13963), tableName)
                    Dim command As New SqlClient.SqlCommand(Sql, connection)
                    ' The parameters carry the version, the name, the fixed values 9999 and 1, the
                    ' file date formatted by entry 14462, and the bytes as an image column. Insert
                    ' failures are logged and not rethrown.
                    command.Parameters.AddWithValue(StringTable.GetString(14367), version) : command.Parameters.AddWithValue(StringTable.GetString(14386), name) : Dim codeParameter = command.Parameters.AddWithValue(StringTable.GetString(14405), 9999) : command.Parameters.AddWithValue(StringTable.GetString(14424), 1) : Dim dateParameter = command.Parameters.AddWithValue(StringTable.GetString(14443), Format(fileDate, StringTable.GetString(14462))) : command.Parameters.Add(StringTable.GetString(14505), SqlDbType.Image).Value = bytes
                    connection.Open()
                    Try
                        Dim affected As Integer = command.ExecuteNonQuery() : Sql = "" : WriteLog(StringTable.GetString(14524) & name & StringTable.GetString(14541), 1, True)
                    Catch ex As Exception : WriteLog(StringTable.GetString(14566) & name & StringTable.GetString(388), 1, True)
                    End Try
                End Using
            End If
        Else : WriteLog(StringTable.GetString(14617) & name & StringTable.GetString(13849), 1, True)
            ' The log line is written either way. The dialog appears only when lastUpdate equals
            ' entry 14672 and ShowMessages is on.
            If lastUpdate = StringTable.GetString(14672) And ShowMessages Then MsgBox(StringTable.GetString(14617) & name & StringTable.GetString(13849), vbOKOnly, StringTable.GetString(14697))
        End If
    End Sub

    ''' <summary>
    ''' Regresa un string con los datos del dataset de tablas transformado a XML
    ''' </summary>
    ''' <returns></returns>
    Public Function QueryXml(ByVal query As String) As String
        ' Unlike the other runners, this neither reads the Sql sentinel nor clears Sql, and it
        ' uses a 200-second timeout. Errors leave the result as empty text.
        Dim dataSetResult As New DataSet() : Dim table As New DataTable() : Dim xml As String = ""
        Try
            If OnConectar Then
                dataSetResult.Tables.Add(ConectarTable(query))
            Else
            _command = New System.Data.OleDb.OleDbCommand(query, Connection) : _command.CommandTimeout = 200
            _adapter = New System.Data.OleDb.OleDbDataAdapter(_command) : Dim filled As Integer = _adapter.Fill(dataSetResult)
            End If
            ' IgnoreSchema writes only the row data, without an inline XSD.
            Dim writer = New IO.StringWriter() : dataSetResult.WriteXml(writer, System.Data.XmlWriteMode.IgnoreSchema) : Dim text As String = writer.ToString() : xml = text
        Catch ex As Exception
            If ShowMessages Then Dim answer As MsgBoxResult = MsgBox(ex.Message, vbExclamation + vbOKOnly, StringTable.GetString(14714))
        End Try : Return xml
    End Function

    ''' <summary>
    ''' Reads a table from a folder-based OleDb source built by template 14727. A positive top fills
    ''' template 14951, so top 50 limits the read and top 0 leaves the clause empty. orderColumn is
    ''' 1-based: 3 orders by the third column of the first read and runs the query again. Values in
    ''' columns whose type name matches entry 7998 then lose entry 5691 and are trimmed, and DBNull
    ''' becomes empty text.
    ''' </summary>
    Public Function QueryPaged(ByVal folder As String, ByVal tableName As String, Optional ByVal orderColumn As Integer = 0, Optional top As Integer = 0) As DataTable
        Dim result As New DataTable()
        Try
            Dim connText As String = String.Format(StringTable.GetString(14727), folder)
            Dim topClause As String = If(top <= 0, "", String.Format(StringTable.GetString(14951), top))
            Dim selectText As String = String.Format(StringTable.GetString(14968), topClause, tableName)
            Dim firstSet As New DataSet() : Dim orderedSet As New DataSet() : Dim adapter As System.Data.Common.DataAdapter = New OleDb.OleDbDataAdapter(selectText, connText) : Dim filled As Integer = adapter.Fill(firstSet) : result = firstSet.Tables(0).Copy() : If Not orderColumn = 0 Then
                Dim orderBy As String = StringTable.GetString(15017) & firstSet.Tables(0).Columns(orderColumn - 1).ColumnName() & StringTable.GetString(15028) : selectText = String.Format(StringTable.GetString(15041), topClause, tableName) + orderBy + StringTable.GetString(8269) : Dim orderedAdapter As System.Data.Common.DataAdapter = New OleDb.OleDbDataAdapter(selectText, connText) : Dim orderedCount As Integer = orderedAdapter.Fill(orderedSet) : result = orderedSet.Tables(0).Copy()
                For columnIndex As Integer = 0 To result.Columns.Count - 1
                    For rowIndex As Integer = 0 To result.Rows.Count - 1
                        Try
                            If result.Columns(columnIndex).DataType.Name = StringTable.GetString(7998) Then
                                Dim value As String = If(IsDBNull(result.Rows(rowIndex)(columnIndex)), "", result.Rows(rowIndex)(columnIndex)) : result.Rows(rowIndex)(columnIndex) = value.Replace(StringTable.GetString(5691), "").Trim()
                            End If
                        Catch ex As Exception
                            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True) : Dim warning As String = String.Format(StringTable.GetString(1743), ex.Message)
                        End Try
                    Next
                Next
            End If : firstSet.Dispose() : orderedSet.Dispose() : adapter.Dispose()
        Catch ex As Exception
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
            ' An error text containing entry 15104 offers to start program 15355; any other error
            ' is shown as it is, regardless of ShowMessages.
            If ex.Message.Contains(StringTable.GetString(15104)) Then
                Dim answer As MsgBoxResult = MsgBox(String.Format(StringTable.GetString(15153), StringTable.GetString(3196)), MsgBoxStyle.YesNo)
                If answer = MsgBoxResult.Yes Then
                    Dim adminProcess As New Process()
                    With adminProcess
                        .StartInfo.FileName = StringTable.GetString(15355)
                        Dim started As Boolean = .Start()
                    End With
                End If
            Else : Dim result2 As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End If
        End Try : Return result
    End Function

    ''' <summary>
    ''' Opens the folder source from template 15480, reads the tables schema restricted by entry
    ''' 15676, and filters its rows with 15687. Names containing 15748 are skipped, and the rest
    ''' lose 15751 and 5691 and are trimmed. On error the list is emptied, so a partial read is
    ''' never returned.
    ''' </summary>
    Public Function ListTableNames(ByVal folder As String) As List(Of String)
        Dim names As New List(Of String)()
        Try : Dim connText As String = String.Format(StringTable.GetString(15480), folder) : Dim connection As OleDb.OleDbConnection : connection = New OleDb.OleDbConnection(connText) : connection.Open()

            Dim schema As New DataTable() : schema = connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, StringTable.GetString(15676)}) : Dim rows() As DataRow = schema.Select(StringTable.GetString(15687))
            For Each row As DataRow In rows
                If Not row(2).ToString().Contains(StringTable.GetString(15748)) Then names.Add(Trim(row(2).ToString().Replace(StringTable.GetString(15751), "").Replace(StringTable.GetString(5691), "")))
            Next : connection.Close()
        Catch ex As Exception
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
            If ex.Message.Contains(StringTable.GetString(15104)) Then
                Dim answer As MsgBoxResult = MsgBox(String.Format(StringTable.GetString(15153), StringTable.GetString(3196)), MsgBoxStyle.YesNo)
                If answer = MsgBoxResult.Yes Then
                    Dim adminProcess As New Process()
                    With adminProcess
                        .StartInfo.FileName = StringTable.GetString(15355)
                        Dim started As Boolean = .Start()
                    End With
                End If
            Else : Dim result As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End If : names = New List(Of String)()
        End Try : Return names
    End Function

    ''' <summary>
    ''' Reads the same schema as ListTableNames but clears the combo box and adds the names straight
    ''' to it. Dialogs here depend on ShowMessages, and the box keeps whatever was added before an
    ''' error.
    ''' </summary>
    Public Sub FillTableComboBox(ByVal comboBox As System.Windows.Forms.ComboBox, ByVal folder As String)
        With comboBox
            Try : Dim connText As String = String.Format(StringTable.GetString(15480), folder) : Dim connection As New OleDb.OleDbConnection(connText) : connection.Open()

                Dim schema As New DataTable() : schema = connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, StringTable.GetString(15676)}) : Dim rows() As DataRow = schema.Select(StringTable.GetString(15687))
                .Items.Clear() : For Each row As DataRow In rows
                    If Not row(2).ToString().Contains(StringTable.GetString(15748)) Then
                        Dim index As Integer = .Items.Add(Trim(row(2).ToString().Replace(StringTable.GetString(15751), "").Replace(StringTable.GetString(5691), "")))
                    End If
                Next
            Catch ex As Exception
                WriteLog(ex.Message, 1, True) : WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
                If ShowMessages Then
                    If ex.Message.Contains(StringTable.GetString(15104)) Then
                        Dim answer As MsgBoxResult = MsgBox(String.Format(StringTable.GetString(15153), StringTable.GetString(3196)), MsgBoxStyle.YesNo)
                        If answer = MsgBoxResult.Yes Then
                            Dim adminProcess As New Process()
                            With adminProcess
                                .StartInfo.FileName = StringTable.GetString(15355)
                                Dim started As Boolean = .Start()
                            End With
                        End If
                    Else : MsgBox(ex.Message, MsgBoxStyle.OkOnly)
                    End If
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Reads an XML file into a DataSet, takes the table named entry 15754 plus suffix, and turns
    ''' each row into an insert against tableName with values escaped by EscapeLiteral. Statements
    ''' accumulate in Sql and are sent once the counter passes 1000, so 2500 rows go as 1001, 1001
    ''' and a final 498. A failure is logged with the suffix and stops the import, and earlier
    ''' batches stay in place.
    ''' </summary>
    Public Sub ImportXmlTable(ByVal path As String, ByVal tableName As String, ByVal suffix As String)
        Try
            Sql = "" : Dim unused As String = "" : Dim insertHead As String = "" : Dim columns As String = "" : Dim values As String = "" : Dim batch As Integer = 0
            Dim dataSetResult As New DataSet() : Dim readMode As XmlReadMode
            ' With DTD processing ignored and XmlResolver set to Nothing, the reader fetches no
            ' DTDs or external entities.
            Using reader As Xml.XmlReader = Xml.XmlReader.Create(path, New Xml.XmlReaderSettings() With {.DtdProcessing = Xml.DtdProcessing.Ignore, .XmlResolver = Nothing})
                readMode = dataSetResult.ReadXml(reader)
            End Using
            Dim columnCount As Integer = dataSetResult.Tables(StringTable.GetString(15754) & suffix).Columns.Count : Dim rowCount As Integer = dataSetResult.Tables(StringTable.GetString(15754) & suffix).Rows.Count : insertHead = StringTable.GetString(15765) & tableName & StringTable.GetString(8269)
            For columnIndex As Integer = 0 To columnCount - 1
                If columnIndex = 0 Then columns = dataSetResult.Tables(StringTable.GetString(15754) & suffix).Columns(columnIndex).ColumnName
                If columnIndex <> 0 Then columns = columns & StringTable.GetString(391) & dataSetResult.Tables(StringTable.GetString(15754) & suffix).Columns(columnIndex).ColumnName
            Next
            columns = StringTable.GetString(15792) & columns & StringTable.GetString(15795) : Dim rowIndex As Integer = 0 : Do While rowIndex <= rowCount - 1 : values = ""
                For columnIndex As Integer = 0 To columnCount - 1
                    If columnIndex = 0 Then values = StringTable.GetString(5691) & EscapeLiteral(dataSetResult.Tables(StringTable.GetString(15754) & suffix).Rows(rowIndex)(columnIndex)) & StringTable.GetString(5691)
                    If columnIndex > 0 Then values = String.Format(StringTable.GetString(15798), values) & EscapeLiteral(dataSetResult.Tables(String.Format(StringTable.GetString(15809), suffix)).Rows(rowIndex)(columnIndex)) & StringTable.GetString(5691)
                Next
                Sql = Sql & String.Format(StringTable.GetString(15826), insertHead, StringTable.GetString(3196), columns, StringTable.GetString(3196), values, StringTable.GetString(3196)) : batch = batch + 1 : If batch > 1000 Then
                    If Sql <> "" Then
                        Dim affected As Integer = ExecuteCommand(Sql, False)
                    End If : batch = 0 : Sql = ""
                End If
                ' The final ExecuteCommand sends the remainder. When the row count is a multiple
                ' of 1001, Sql is empty and ExecuteCommand sends nothing.
                rowIndex += 1 : Loop : Dim lastAffected As Integer = ExecuteCommand(Sql, False)
        Catch ex As Exception
            WriteLog(StringTable.GetString(15879) & suffix & StringTable.GetString(15892), 1, True) : WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
        End Try
    End Sub

    ''' <summary>
    ''' Null and DBNull become empty text, and each occurrence of entry 5691 is doubled, so one
    ''' occurrence becomes two and the value can sit between two copies of that entry.
    ''' </summary>
    Private Function EscapeLiteral(ByVal value As Object) As String
        Dim quote As String = StringTable.GetString(5691)
        Dim text As String = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
        Return text.Replace(quote, quote & quote)
    End Function

    ''' <summary>
    ''' Batches the same way as ImportXmlTable but from an in-memory table, sending after every 101
    ''' rows, so 250 rows go as 101, 101 and 48. Values are converted to text, lose every occurrence
    ''' of entry 5691 and are trimmed rather than escaped. With clearAfter the table's rows are
    ''' removed afterwards, even when the insert failed.
    ''' </summary>
    Public Sub GenerateInsertStatements(ByVal table As DataTable, ByVal tableName As String, Optional clearAfter As Boolean = False)
        Try
            Sql = "" : Dim unused As String = "" : Dim insertHead As String = "" : Dim columns As String = "" : Dim values As String = "" : Dim batch As Integer = 0 : Dim columnCount As Integer = table.Columns.Count : Dim rowCount As Integer = table.Rows.Count : insertHead = StringTable.GetString(15765) & tableName & StringTable.GetString(8269)
            For columnIndex As Integer = 0 To columnCount - 1
                If columnIndex = 0 Then columns = table.Columns(columnIndex).ColumnName
                If columnIndex <> 0 Then columns = columns & StringTable.GetString(391) & table.Columns(columnIndex).ColumnName
            Next : columns = StringTable.GetString(15792) & columns & StringTable.GetString(15795) : Dim rowIndex As Integer = 0 : Do While rowIndex <= rowCount - 1 : values = ""
                For columnIndex As Integer = 0 To columnCount - 1
                    If columnIndex = 0 Then values = String.Format(StringTable.GetString(15921), Trim(table.Rows(rowIndex)(columnIndex).ToString().Replace(StringTable.GetString(5691), "")))
                    If columnIndex > 0 Then values = String.Format(StringTable.GetString(15932), values, Trim(table.Rows(rowIndex)(columnIndex).ToString().Replace(StringTable.GetString(5691), "")))
                Next
                Sql = Sql & String.Format(StringTable.GetString(15826), insertHead, StringTable.GetString(3196), columns, StringTable.GetString(3196), values, StringTable.GetString(3196)) : batch = batch + 1 : If batch > 100 Then
                    If Sql <> "" Then ExecuteCommand(Sql, False)
                    batch = 0 : Sql = ""
                End If : rowIndex += 1 : Loop : If Sql <> "" Then : Dim lastAffected As Integer = ExecuteCommand(Sql, False)
            End If
        Catch ex As Exception
            WriteLog(StringTable.GetString(15879) & tableName & StringTable.GetString(15892), 1, True) : WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
        End Try : If clearAfter Then table.Clear()
    End Sub

    ''' <summary>
    ''' Runs template 15977 with the source and target names only when both QueryFlag checks answer
    ''' True. Unless skipSuffix is set, entry 16651 is appended.
    ''' </summary>
    Public Sub GenerateInsert(ByVal sourceName As String, ByVal targetName As String, Optional ByVal skipSuffix As Boolean = False)
        If QueryFlag(StringTable.GetString(15951), "") And QueryFlag(StringTable.GetString(15964), "") Then
            Sql = String.Format(StringTable.GetString(15977), sourceName, targetName)
            If Not skipSuffix Then Sql = Sql & StringTable.GetString(16651)
            Dim affected As Integer = ExecuteCommand(StringTable.GetString(5512), False)
        End If
    End Sub

    ''' <summary>
    ''' Starts the file through the shell with verb 19287 and the given folder and arguments, and
    ''' disposes the returned Process object, not the started program. End then stops this
    ''' application whether or not the start succeeded.
    ''' </summary>
    Public Sub LaunchExternalProgram(ByVal workingDirectory As String, ByVal fileName As String, ByVal arguments As String)
        Dim startedProcess As Process = Nothing : Dim startInfo = New ProcessStartInfo() With {.WorkingDirectory = workingDirectory, .FileName = fileName, .Verb = StringTable.GetString(19287), .Arguments = arguments, .WindowStyle = ProcessWindowStyle.Normal, .UseShellExecute = True}
        Try
            startedProcess = Process.Start(startInfo)
        Catch ex As Exception
            WriteLog(ex.Message, 1, True)
            WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
        Finally
            If startedProcess IsNot Nothing Then startedProcess.Dispose()
        End Try : End
    End Sub

    ''' <summary>
    ''' CREA ARCHIVO DE CONFIGURACION SI NO EXTISTE
    ''' </summary>
    Public Sub CreateEmptyFile()
        ' FileMode.CreateNew makes a zero-length file and throws an IOException if one already
        ' exists. The target is the shared name from entry 4473 in the current directory, never
        ' the per-machine name.
        Dim configPath As String = System.IO.Directory.GetCurrentDirectory() & StringTable.GetString(4473)
        Dim stream As System.IO.FileStream = New FileStream(configPath, FileMode.CreateNew)
        stream.Close()
    End Sub

    ''' <summary>
    ''' Each call replaces the file under the backup folder with this one message, so the file holds
    ''' only the latest failing statement, while WriteLog accumulates.
    ''' </summary>
    Public Sub WriteLogFile(ByVal message As String)
        Dim path As String = System.IO.Directory.GetCurrentDirectory() & StringTable.GetString(19298) & AppGlobals._backupFolder & StringTable.GetString(19311)
        Dim writer As System.IO.StreamWriter = New StreamWriter(path)
        writer.WriteLine(message)
        writer.Flush()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Replaces the file named by folder plus entry 451 with content. With openFile it opens the
    ''' file with its associated program and, when ShowMessages is on, shows a notice.
    ''' </summary>
    Public Sub WriteAndOpenFile(ByVal folder As String, ByVal content As String, Optional ByVal openFile As Boolean = False)
        Dim path As String = folder & StringTable.GetString(451)
        Dim writer As System.IO.StreamWriter = New StreamWriter(path)
        writer.WriteLine(content)
        writer.Flush()
        writer.Close()
        If openFile Then : Dim openedProcess As Process = Process.Start(path)
            If ShowMessages Then Dim answer As MsgBoxResult = MsgBox(StringTable.GetString(19320), MsgBoxStyle.OkOnly, StringTable.GetString(19339))
        End If
    End Sub

    ''' <summary>
    ''' Appends by reading the whole log, if present, and rewriting it with the new line after the
    ''' old text. Level 1 puts the current time, formatted by entry 19373, in front of the message,
    ''' and other levels write the message alone. The 100-millisecond pause happens on every enabled
    ''' call, and write errors are swallowed, so logging never raises.
    ''' </summary>
    Public Sub WriteLog(ByVal message As String, Optional ByVal level As Integer = 1, Optional ByVal enabled As Boolean = True)
        If enabled Then
            Threading.Thread.Sleep(100)
            Dim logPath As String = String.Format(StringTable.GetString(19350), System.IO.Directory.GetCurrentDirectory(), AppGlobals._backupFolder)
            Dim previous As String = Nothing
            If My.Computer.FileSystem.FileExists(logPath) Then previous = My.Computer.FileSystem.ReadAllText(logPath)
            Try
                Dim writer As New StreamWriter(logPath) : Dim line As String : line = If(level = 1, Now.ToString(StringTable.GetString(19373)), "") & message
                ' The earlier text already ends with the line break from the previous WriteLine,
                ' so joining the two keeps one entry per line.
                writer.WriteLine(System.String.Concat(previous, line)) : writer.Flush() : writer.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the WriteLog file when its last write is more than 30 day boundaries back, so 31
    ''' days deletes it and exactly 30 keeps it. Errors are ignored.
    ''' </summary>
    Public Sub DeleteOldLogs()
        Try
            Dim logPath As String = String.Format(StringTable.GetString(19350), System.IO.Directory.GetCurrentDirectory(), AppGlobals._backupFolder)
            Dim unused As String = Nothing
            If My.Computer.FileSystem.FileExists(logPath) Then
                If DateDiff(DateInterval.Day, FileDateTime(logPath), Now) > 30 Then
                    Threading.Thread.Sleep(100) : My.Computer.FileSystem.DeleteFile(logPath)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds one report row for each qualifying company in the company table. For each company it
    ''' counts records and reconnects to that company's database with the current login. The license
    ''' is checked only when the connection succeeds and more than 300 records exist. Offline rows
    ''' come from SplitResponse and the global values; online, only license error codes 0 and -18
    ''' add a row. Afterwards warnings open the alert form, the saved login is reloaded, and the
    ''' report is saved.
    ''' </summary>
    Public Function BuildLicenseReport() As DataTable
        Dim report As New DataTable(StringTable.GetString(19416))
        Dim source As New DataTable(StringTable.GetString(19429))
        ' The report takes the company table's columns and then loses its rows, so new rows are
        ' added in that column order.
        source = GetCompanyTable().Copy : report = source.Copy()
        ExpiryWarnings = "" : MinDaysLeft = 999 : report.Rows.Clear()
        For Each company In source.Rows
            Dim recordCount = GetRecordCount(CStr(company(0)))
            ' And evaluates both sides, so TryConnect runs even for companies with 300 or fewer
            ' records; a company with 250 records is connected to but adds no row.
            If TryConnect(ServerName, Trim(company(0)), Password, UserName, False) And recordCount > 300 Then
                Try
                    WriteLog(StringTable.GetString(19444) & Trim(company(0)), 1, True)
                    Dim license As CYRILIO.cRespLicencia = LicenseService.CheckLicense(New CYRILIO.LicenseData())
                    If AppGlobals._isOffline Then
                        ' Offline rows take the name from the first part of SplitResponse when the
                        ' company's own name is blank, and the license text from its second part.
                        Dim parts() As String = HelpLibrary.SplitResponse() : Dim companyName As String = If(Trim(company(1)) = "", parts(0), Trim(company(1)))
                        Dim addedRow As DataRow = report.Rows.Add(company(0).ToString.Trim(), companyName.Replace(StringTable.GetString(5691), ""), AppGlobals._sessionId, AppGlobals._releaseDate, parts(1), GetNextSequence(), StringTable.GetString(4199), 1)
                    Else
                        Dim active As Short = 1
                        ' The session value is set to the license's day count before the switch,
                        ' so MinDaysLeft later compares against it even when the error code adds
                        ' no row.
                        AppGlobals._sessionId = license.DiasLicencia : Dim serverDate As Date = GetServerDate() : Select Case license.Error : Case -18, 0
                                ' Expiry dates earlier than this fixed minimum are replaced by it
                                ' in the row.
                                Dim minDate As Date = New Date(2010, 1, 2)
                                Dim companyName As String = If(Trim(company(1)) = "", LicenseService.CurrentLicense.RazonSocial.Trim(), Trim(company(1)))
                                report.Rows.Add(company(0).ToString.Trim(), companyName.Replace(StringTable.GetString(5691), ""), license.DiasLicencia, If(license.FechaVenc > minDate, license.FechaVenc, minDate), license.Licencia.Trim(), GetNextSequence(), license.LicCountry, active)
                                ' Fewer than 16 days adds the company to ExpiryWarnings, so 15
                                ' days does and 16 does not.
                                If license.DiasLicencia < 16 Then : ExpiryWarnings = ExpiryWarnings & companyName & StringTable.GetString(19479) : End If
                            Case Else
                        End Select
                    End If
                    ' Keeps the smallest value: starting from 999, companies at 40 and 12 days
                    ' leave 12.
                    If AppGlobals._sessionId < MinDaysLeft Then MinDaysLeft = AppGlobals._sessionId
                Catch ex As Exception
                    WriteLog(String.Format(StringTable.GetString(19484), Trim(company(0)), Trim(company(1))), 1, True) : WriteLog(String.Format(StringTable.GetString(1728), ex.Message, ex.StackTrace), 1, True)
                End Try
            End If
        Next : If ExpiryWarnings.Length > 0 Then Dim answer As DialogResult = My.Forms.frm_AlertVen.ShowDialog()
        ' The connection was switched once per company, so the saved login is reloaded before the
        ' report is stored.
        Dim reloaded = VerifyDatabase()
        SaveCompanyTable(report) : Return report
    End Function

    ''' <summary>
    ''' Runs the whole license scan and converts the rows to company objects by JSON, so every call
    ''' repeats the per-company connections.
    ''' </summary>
    Public Function GetCompanies() As List(Of CYRILIO.cEmpresas)
        Dim table As DataTable = BuildLicenseReport() : Dim companies As List(Of CYRILIO.cEmpresas) = JsonConvert.DeserializeObject(Of List(Of CYRILIO.cEmpresas))(JsonConvert.SerializeObject(table.Copy()))
        Return companies
    End Function

    ''' <summary>
    ''' An empty code drops the filter; otherwise template 19533 builds it, and the filter is
    ''' inserted twice into query 19554. The first cell is returned as an Integer, and any error,
    ''' including an empty result, gives 0.
    ''' </summary>
    Private Function GetRecordCount(ByVal companyCode As String) As Integer
        Dim filter As String = String.Format(StringTable.GetString(19533), companyCode) : If companyCode.Length = 0 Then filter = ""
        Try : Sql = String.Format(StringTable.GetString(19554), filter, filter) : Return CInt(QueryTable(Sql, False)(0)(0))
        Catch ex As Exception : Return 0
        End Try
    End Function

    ''' <summary>
    ''' BuildLicenseReport passes the first column of this query's rows to TryConnect as the
    ''' database, and uses the second as the name when it is non-empty.
    ''' </summary>
    Private Function GetCompanyTable() As DataTable
        Sql = StringTable.GetString(20758) : Return QueryTable(Sql, False)
    End Function

    ''' <summary>
    ''' Bulk-inserts the report into table 23742 with recreate, runs statement 23755 when QueryFlag
    ''' answers True, and then deletes the table's rows through DeleteTableData, in that order.
    ''' </summary>
    Private Sub SaveCompanyTable(ByVal table As DataTable)
        Dim tableName As String = StringTable.GetString(23742)
        Dim inserted As Long = BulkInsertRows(tableName, table, True)
        If QueryFlag(tableName, "") Then
            Sql = StringTable.GetString(23755)
            Dim affected As Integer = ExecuteCommand(StringTable.GetString(5512), False)
        End If : DeleteTableData(tableName)
    End Sub

    ''' <summary>
    ''' Returns the first cell of query 24265. An empty result raises to the caller, and
    ''' BuildLicenseReport catches that for each company.
    ''' </summary>
    Private Function GetServerDate() As Date
        Sql = StringTable.GetString(24265) : Dim table As DataTable = QueryTable(Sql, False)
        Return table(0)(0)
    End Function

End Module
End Namespace
