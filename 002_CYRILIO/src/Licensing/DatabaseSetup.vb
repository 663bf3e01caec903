' Runs setup statements in order, each staged in the shared Database.Sql before execution, then
' loads Database.SelectedIndex from a query.
Namespace Licensing
Module DatabaseSetup
    Public Sub Initialize()

        If Not Database.QueryFlag(StringTable.GetString(24457), "") Then
            Database.Sql = StringTable.GetString(24476)
            Database.ExecuteCommand(StringTable.GetString(5512), False)
        End If

        Database.Sql = String.Format(StringTable.GetString(24756), AppGlobals._backupFolder)
        ' The second statement runs only when the folder query returns no rows, so repeated calls
        ' skip it.
        If Database.QueryTable(Database.Sql, False).Rows.Count = 0 Then
            Database.Sql = String.Format(StringTable.GetString(24855), AppGlobals._backupFolder)
            Database.ExecuteCommand(StringTable.GetString(5512), False)
        End If

        If Not Database.QueryFlag(StringTable.GetString(24987), "") Then
            Database.Sql = StringTable.GetString(25006)
            Database.ExecuteCommand(StringTable.GetString(5512), False)
        End If

        Database.Sql = StringTable.GetString(26050)
        Database.ExecuteCommand(Database.Sql, False)

        Database.Sql = StringTable.GetString(26332)
        ' Needs at least one row, since an empty result throws here.
        Database.SelectedIndex = CInt(Database.QueryTable(Database.Sql, False).Rows(0)(0))

    End Sub
End Module
End Namespace
