' Runs a fixed series of database commands in order, loaded from the string table. Before most
' calls the statement is stored in Database.Sql. Each call passes False as its second argument,
' and the returned counts are not examined here. The sequence then generates an insert and
' finishes by calling LoadSettings, so the settings are read only after every command has run.
Option Explicit On
Imports System.Data.SqlClient

Namespace Licensing

Module PortInitializer

    Public Sub RunInitSequence()
        Database.Sql = StringTable.GetString(84179)
        Database.ExecuteCommand(Database.Sql, False)
        Database.Sql = StringTable.GetString(86189)
        Dim res2 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(87153)
        Dim res3 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(87547)
        Dim res4 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(87933)
        Dim res5 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(88339)
        Dim res6 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(88743)
        Dim res7 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(89153)
        Dim res8 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(89559)
        Dim res9 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(93131)
        Dim res10 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.Sql = StringTable.GetString(94069)
        Dim res11 As Integer = Database.ExecuteCommand(Database.Sql, False)
        Database.Sql = StringTable.GetString(96451)
        Dim res12 As Integer = Database.ExecuteCommand(Database.Sql, False)
        ' This call passes its text directly and does not set Database.Sql first.
        Dim res13 As Integer = Database.ExecuteCommand(StringTable.GetString(97205), False)
        Database.Sql = StringTable.GetString(97481)
        Dim res14 As Integer = Database.ExecuteCommand(StringTable.GetString(5512), False)
        Database.GenerateInsert(StringTable.GetString(100579), StringTable.GetString(100579), False)
        ' This runs last so that LoadSettings sees the data left by the commands above.
        AppState.LoadSettings()

    End Sub

End Module

End Namespace
