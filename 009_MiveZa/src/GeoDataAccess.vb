' Lists active states, cities and municipalities for a country from the vVmCConfig views, each
' joined to vVmCConfigGeo to filter by country. Each method maps the country key to a numeric geo
' code: VEN gives 57, CR gives 506 and DR gives 507. Any other key leaves the code at 0. States
' are filtered by country only, cities also by state, and municipalities also by city.
Imports App
Imports CydeTra

Public Class GeoDataAccess
    Public Shared Function getCiudades(sPais As String, iEstado As Integer) As List(Of cEntidadMini)
        ' Int16 Nothing is 0, which stays when sPais matches no case. The query then filters on
        ' '0'.
        Dim shCodGeo As Int16 = Nothing
        Select Case sPais
            Case "VEN"
                shCodGeo = 57
            Case "CR"
                shCodGeo = 506
            Case "DR"
                shCodGeo = 507
        End Select
        SharedServices.ConnectionString = String.Format(
            "select cCiu.Id, cCiu.Codigo, cCiu.Descrip from vVmCConfigCiudades as cCiu " & vbNewLine &
            "inner join vVmCConfigGeo as cGeo on " & vbNewLine &
            "cCiu.CodigoGeo = cGeo.Codigo " & vbNewLine &
            "where cGeo.CodigoGeo = '{0}' and cCiu.Estado = {1} and cCiu.Inactivo = 0", shCodGeo, iEstado)

        Return SharedServices.ConnectorPrimary.Listas(Of cEntidadMini)(SharedServices.ConnectionString)
    End Function
    Public Shared Function getEstados(sPais As String) As List(Of cEntidadMini)
        Dim shCodGeo As Int16 = Nothing
        Select Case sPais
            Case "VEN"
                shCodGeo = 57
            Case "CR"
                shCodGeo = 506
            Case "DR"
                shCodGeo = 507
        End Select
        SharedServices.ConnectionString = String.Format(
            "select cEdo.Id, cEdo.Codigo, cEdo.Descrip from vVmCConfigEstados as cEdo " & vbNewLine &
            "inner join vVmCConfigGeo as cGeo on " & vbNewLine &
            "cEdo.CodigoGeo = cGeo.Codigo " & vbNewLine &
            "where cGeo.CodigoGeo = '{0}' and cEdo.Inactivo = 0", shCodGeo)

        Return SharedServices.ConnectorPrimary.Listas(Of cEntidadMini)(SharedServices.ConnectionString)
    End Function
    Public Shared Function getMunicipios(sPais As String, iCiudad As Integer) As List(Of cEntidadMini)
        Dim shCodGeo As Int16 = Nothing
        Select Case sPais
            Case "VEN"
                shCodGeo = 57
            Case "CR"
                shCodGeo = 506
            Case "DR"
                shCodGeo = 507
        End Select
        SharedServices.ConnectionString = String.Format(
            "select cMun.Id, cMun.Codigo, cMun.Descrip from vVmCConfigMunicipios as cMun " & vbNewLine &
            "inner join vVmCConfigGeo as cGeo on " & vbNewLine &
            "cMun.CodigoGeo = cGeo.Codigo " & vbNewLine &
            "where cGeo.CodigoGeo = '{0}' and cMun.Ciudad = {1} and cMun.Inactivo = 0", shCodGeo, iCiudad)

        Return SharedServices.ConnectorPrimary.Listas(Of cEntidadMini)(SharedServices.ConnectionString)
    End Function
End Class
