' Reads virtual point-of-sale data: the fiscal DLL name stored for a sale, plus the administration
' header and detail lists. Each query first checks that its table exists. When the table is
' missing it returns an empty string or an empty list instead of running the query. SQL text is
' placed in the shared SharedServices.ConnectionString before it runs.
Imports App
Imports CydeTra

Public Class ADVPos
    Public Shared Function getTaSpVpos(oVn As cTransERP) As String
        If SharedServices.ConnectorPrimary.ExisteTabla("saspvpos") Then
            ' The sale is matched by branch, invoice type and document number, with every value
            ' quote-doubled.
            SharedServices.ConnectionString = String.Format("select DllPosfis from saspvpos where CodSucu = '{0}' and TipoFac = '{1}' and DocOrigen = '{2}'", SqlTexto(oVn.CodSucu), SqlTexto(oVn.TipoFac), SqlTexto(oVn.NumeroD))
            Dim dt As DataTable = SharedServices.ConnectorPrimary.Tabla(SharedServices.ConnectionString)
            ' Only the first column of the first matching row is returned. No rows falls through
            ' to the empty string below.
            If dt.Rows.Count > 0 Then Return dt.Rows(0).Item(0)
        End If
        Return ""
    End Function
    Public Shared Function getTaVPOSAdmin() As List(Of cTaVPOSAdmin)
        If SharedServices.ConnectorPrimary.ExisteTabla("taVposAdmin") Then
            SharedServices.ConnectionString = "select * from taVposAdmin"
            Return SharedServices.ConnectorPrimary.Listas(Of cTaVPOSAdmin)(SharedServices.ConnectionString)
        Else
            Return New List(Of cTaVPOSAdmin)
        End If
    End Function
    Public Shared Function getTaVPOSAdminDet(IdVPOSAdmin As Long) As List(Of cTaVPOSAdminDet)
        If SharedServices.ConnectorPrimary.ExisteTabla("taVposAdminDET") Then
            ' Three union all parts. The first gets every row of the given header. The second gets
            ' other headers' rows not marked ELIM. The third gets other headers' ELIM rows whose
            ' Adm_Id equals the given id. The same value fills all three {0} slots.
            SharedServices.ConnectionString = String.Format("select * from taVposAdminDET where Adm_IdReg = {0} " &
                                 "union all " &
                                 "select * from taVposAdminDET where Adm_IdReg <> {0} and Adm_Accion <> 'ELIM' " &
                                 "union all " &
                                 "select * from taVposAdminDET where Adm_IdReg <> {0} and Adm_Accion = 'ELIM' and Adm_Id = {0}", IdVPOSAdmin, IdVPOSAdmin, IdVPOSAdmin)
            Return SharedServices.ConnectorPrimary.Listas(Of cTaVPOSAdminDet)(SharedServices.ConnectionString)
        Else
            Return New List(Of cTaVPOSAdminDet)
        End If
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value fits inside a quoted SQL literal. Nothing becomes the empty
    ''' string.
    ''' </summary>
    Private Shared Function SqlTexto(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

End Class
