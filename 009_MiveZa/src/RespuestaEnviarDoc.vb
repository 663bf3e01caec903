''' <summary>
''' Holds small data classes and two shared helpers. PanItemUpdater sets each transaction item's
''' Descrip10 from the matching entry returned by ADpan.getCodigoItemsPan. NDBAuditError keeps audit
''' errors in one JSON file whose path combines a string-table entry with the base directory:
''' putAuditError reads the whole list through getAuditError, appends one entry and writes the full
''' list back.
''' </summary>
Public Class cSAAGRUPOSAliasGrp
    Public Property TablaAdic As Int16
    Public Property TablaAdicUlt As Int16
    Public Property TablaAdicExiste As Boolean
End Class
Public Class cTaVPOSAdmin
    Public Property Id As Long
End Class

Public Class cTaVPOSAdminDet
    Public Property Text As String
End Class
Public Class PanItemUpdater
    Public Shared Function ActualizarCPBS(lItems As List(Of CydeTra.cItemTrans)) As List(Of CydeTra.cItemTrans)
        Dim Bienes As List(Of CydeTra.cItemTrans)
        Bienes = ADpan.getCodigoItemsPan(lItems)
        Dim l2 As New List(Of CydeTra.cItemTrans)
        For Each item1 In lItems
            ' Matches on CodItem, so with duplicate codes the first match wins, and an unmatched
            ' item gets an empty string.
            item1.Descrip10 = If(Bienes.Where(Function(CodItem) CodItem.CodItem = item1.CodItem).Select(Function(Bien) Bien.Descrip10).FirstOrDefault(), "")
            l2.Add(item1)
        Next

        Return l2
    End Function
End Class

Public Class NDBAuditError
    Public Shared Sub putAuditError(AE As cAuditError)
        Dim l As List(Of cAuditError) = getAuditError()
        l.Add(AE)
        Dim rGM As Boolean = App.SharedServices.TextLogger.Objetos2jsonFiles(String.Format(StringResources.StringTable.ReadString(68478), App.FiscalGlobals.BaseDirectory), l)
    End Sub
    Public Shared Function getAuditError() As List(Of cAuditError)
        Dim l As New List(Of cAuditError)
        Dim file As String = String.Format(StringResources.StringTable.ReadString(68478), App.FiscalGlobals.BaseDirectory)


        ' A missing file yields an empty list, so the first putAuditError starts a new file.
        If My.Computer.FileSystem.FileExists(file) = True Then
            l = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of cAuditError))(My.Computer.FileSystem.ReadAllText(file))
        End If

        Return l

    End Function
End Class
