' Stores and reads rows of the GarnoVio_IFTrans table (FechaTicks, Estacion, Datos) in a SQLite
' file. CrearBaseDeDatos creates the table, and it must exist before the get and put methods can
' return or store anything. Reads go through getTable, and toLista then maps the DataTable rows
' into cTotalApp_IFTrans objects. Inserts go through the parameterized private Ejecutar. Failures
' are logged and swallowed: getTable yields an empty table and Ejecutar yields 0. The only shared
' input is App.FiscalGlobals.ScratchFilePath, which is read again on every call.
Imports System.Data.SQLite
Imports TalteRex.Extensiones

''' <summary>
''' Static access to the GarnoVio_IFTrans table. Every call opens its own connection to the file at
''' ScratchFilePath.
''' </summary>
Public Class SQLlite

    ''' <summary>
    ''' Gives the first row whose FechaTicks equals iTicks, or the type's default when no row
    ''' matches or the read failed. The number is formatted straight into the SQL text.
    ''' </summary>
    Public Shared Function getTotalApp_IFTrans(ByRef iTicks As Long) As cTotalApp_IFTrans

        Dim sQry As String = String.Format("SELECT * FROM GarnoVio_IFTrans WHERE FechaTicks = {0}", iTicks)
        Dim dt As DataTable = SQLlite.getTable(sQry)
        Dim lista As List(Of cTotalApp_IFTrans) = dt.toLista(Of cTotalApp_IFTrans)

        Dim oresultado As cTotalApp_IFTrans = lista.FirstOrDefault

        Return oresultado
    End Function
    ''' <summary>
    ''' Gives every row, with the largest (newest) ticks first.
    ''' </summary>
    Public Shared Function getTotalApp_IFTrans() As List(Of cTotalApp_IFTrans)
        Dim sQry As String = "SELECT * FROM GarnoVio_IFTrans order by FechaTicks DESC"
        Dim dt As DataTable = SQLlite.getTable(sQry)
        Dim lista As List(Of cTotalApp_IFTrans) = dt.toLista(Of cTotalApp_IFTrans)

        Return lista
    End Function
    ''' <summary>
    ''' Joins the ticks into an IN list; for example, {5, 7} becomes "FechaTicks in ( 5, 7 )".
    ''' </summary>
    Public Shared Function getTotalApp_IFTrans(ByRef lTicks As List(Of Long)) As List(Of cTotalApp_IFTrans)
        Dim sTicks As String = String.Join(", ", lTicks)
        Dim sQry As String = String.Format("SELECT * FROM GarnoVio_IFTrans WHERE FechaTicks in ( {0} )", sTicks)
        Dim dt As DataTable = SQLlite.getTable(sQry)
        Dim lista As List(Of cTotalApp_IFTrans) = dt.toLista(Of cTotalApp_IFTrans)

        Return lista
    End Function


    ''' <summary>
    ''' Inserts one row. A Nothing station or data value is stored as an empty string. The result is
    ''' Ejecutar's row count: 1 on success, 0 after a logged failure. The table has no key, so
    ''' inserting the same ticks again adds a second row.
    ''' </summary>
    Public Shared Function putTotalApp_IFTrans(ByRef iTicks As Long, ByRef sEstacion As String, ByRef b64Json As String)
        Dim sQry As String = "INSERT INTO GarnoVio_IFTrans (FechaTicks, Estacion, Datos) VALUES (@FechaTicks, @Estacion, @Datos)"
        Dim resultado As Object = SQLlite.Ejecutar(sQry, New SQLiteParameter("@FechaTicks", iTicks), New SQLiteParameter("@Estacion", If(sEstacion, "")), New SQLiteParameter("@Datos", If(b64Json, "")))
        Return resultado
    End Function
    ''' <summary>
    ''' Does the same insert as the overload above, taking the three values from the object's
    ''' properties.
    ''' </summary>
    Public Shared Function putTotalApp_IFTrans(ByRef oIFTrans As cTotalApp_IFTrans)
        Dim sQry As String = "INSERT INTO GarnoVio_IFTrans (FechaTicks, Estacion, Datos) VALUES (@FechaTicks, @Estacion, @Datos)"
        Dim resultado As Object = SQLlite.Ejecutar(sQry, New SQLiteParameter("@FechaTicks", oIFTrans.FechaTicks), New SQLiteParameter("@Estacion", If(oIFTrans.Estacion, "")), New SQLiteParameter("@Datos", If(oIFTrans.Datos, "")))
        Return resultado
    End Function


    Public Shared Sub CrearBaseDeDatos()
        ' Because of FailIfMissing=false, Open creates the file when it is absent, so the warning
        ' below only records that a fresh database is being started.
        Dim SQLlitelog As String = String.Format("Data Source={0};Pooling=true;FailIfMissing=false;Version=3;", App.FiscalGlobals.ScratchFilePath)

        If Not System.IO.File.Exists(App.FiscalGlobals.ScratchFilePath) Then
            App.SharedServices.TextLogger.TXTLogJson("WARNING: SQLlite Database NO EXISTE")
        End If

        Using SQLlitelogConnection As New SQLiteConnection(SQLlitelog)
            SQLlitelogConnection.Open()

            ' IF NOT EXISTS means repeated calls leave an existing table and its rows untouched.
            Dim sCommand As String = "CREATE TABLE IF NOT EXISTS [GarnoVio_IFTrans]([FechaTicks] INTEGER, [Estacion] varchar(25), [Datos] TEXT)"

            Using SQLlitelogCommand As New SQLiteCommand(sCommand, SQLlitelogConnection)
                Dim r As Integer = SQLlitelogCommand.ExecuteNonQuery()
                App.SharedServices.TextLogger.TXTLogJson("INFO: Ejecutar retorna:" & vbCrLf)
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Runs a raw statement and returns the count from ExecuteNonQuery. Any exception from opening
    ''' or executing is logged together with the query and not rethrown, and 0 is returned. Callers
    ''' therefore cannot tell a failure from a statement that touched no rows.
    ''' </summary>
    Public Shared Function Ejecutar(ByRef sQry As String) As Integer

        Dim SQLlitelog As String = String.Format("Data Source={0};Pooling=true;FailIfMissing=false;Version=3;", App.FiscalGlobals.ScratchFilePath)

        Try

            Using SQLlitelogConnection As New SQLiteConnection(SQLlitelog)
                SQLlitelogConnection.Open()

                Using SQLlitelogCommand As New SQLiteCommand(sQry, SQLlitelogConnection)
                    Dim r As Integer = SQLlitelogCommand.ExecuteNonQuery()
                    App.SharedServices.TextLogger.TXTLogJson($"INFO: Ejecutar retorna:" & vbCrLf & r)
                    Return r
                End Using

            End Using

        Catch ex As Exception
            App.SharedServices.TextLogger.TXTLogJson($"ERROR: sQry = {ex.Message} '{sQry}'")
        End Try

        Return 0
    End Function

    Private Shared Function Ejecutar(ByRef sQry As String, ByVal ParamArray parametros() As SQLiteParameter) As Integer

        Dim SQLlitelog As String = String.Format("Data Source={0};Pooling=true;FailIfMissing=false;Version=3;", App.FiscalGlobals.ScratchFilePath)

        Try

            Using SQLlitelogConnection As New SQLiteConnection(SQLlitelog)
                SQLlitelogConnection.Open()

                Using SQLlitelogCommand As New SQLiteCommand(sQry, SQLlitelogConnection)
                    ' Parameters bind the values separately from the SQL text, so quotes or other
                    ' characters in Estacion or Datos are stored as data.
                    SQLlitelogCommand.Parameters.AddRange(parametros)
                    Dim r As Integer = SQLlitelogCommand.ExecuteNonQuery()
                    App.SharedServices.TextLogger.TXTLogJson($"INFO: Ejecutar retorna:" & vbCrLf & r)
                    Return r
                End Using

            End Using

        Catch ex As Exception
            App.SharedServices.TextLogger.TXTLogJson($"ERROR: sQry = {ex.Message} '{sQry}'")
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Always returns a DataTable object and never Nothing, even after an error, so toLista in the
    ''' getters always receives a table.
    ''' </summary>
    Public Shared Function getTable(ByRef sQry As String) As DataTable
        Dim SQLlitelog As String = String.Format("Data Source={0};Pooling=true;FailIfMissing=false;Version=3;", App.FiscalGlobals.ScratchFilePath)

        Dim oDT As New DataTable

        Try


            Using SQLlitelogConnection As New SQLiteConnection(SQLlitelog)
                SQLlitelogConnection.Open()

                Using SQLlitelogCommand As New SQLiteCommand(sQry, SQLlitelogConnection)
                    Using SQLlitelogReader As SQLiteDataReader = SQLlitelogCommand.ExecuteReader()

                        ' BeginLoadData suspends notifications, index upkeep and constraint checks
                        ' while Load copies the reader. EndLoadData turns them back on.
                        oDT.BeginLoadData()
                        oDT.Load(SQLlitelogReader)
                        oDT.EndLoadData()

                    End Using
                End Using

            End Using
        Catch ex As Exception
            ' The full exception text, including the stack trace, goes only to the debug output.
            ' The log file receives just the message and the query.
            Dim sError As String = $"ERROR: {ex}{Environment.NewLine}{sQry}"
            Debug.Print(sError)
            App.SharedServices.TextLogger.TXTLogJson($"ERROR: {ex.Message}{Environment.NewLine}{sQry}")
        End Try

        Return oDT
    End Function

End Class
