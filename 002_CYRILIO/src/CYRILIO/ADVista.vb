' Rebuilds one database object from a pivot built at run time. Records are first cleared through
' Database.DeleteCompanyRecords, and then a query returns the list of values to pivot on. Each
' value is written into two format templates, and the two joined results fill a final command
' template, which is stored in Database.Sql and executed.
Imports Licensing

Namespace CYRILIO
Public Class ADVista

    Public Shared Function putVW_ADM_LIBROIVAVENTAS() As Object
        Dim sPivot As String = ""
        Dim sPivotSUM As String = ""
        Database.DeleteCompanyRecords(StringTable.GetString(40779))

        Dim sSQL As String = StringTable.GetString(40822)
        Dim dt As DataTable = Database.QueryTable(sSQL, False)

        ' Only the first column of each row is used. It fills all twelve slots of the first
        ' template and all six of the second. If the query returns no rows, both fragments stay
        ' empty strings.
        For Each row In dt.Rows
            Dim val1 As String = row(0)
            Debug.Print(val1)
            sPivot &= String.Format(StringTable.GetString(41008), val1, val1, val1, val1, val1, val1, val1, val1, val1, val1, val1, val1)
            sPivotSUM &= String.Format(StringTable.GetString(45070), val1, val1, val1, val1, val1, val1)

        Next

        Database.Sql = String.Format(StringTable.GetString(49670), sPivot, sPivotSUM)

        Return Database.ExecuteCommand(Database.Sql, False)
    End Function

End Class
End Namespace
