' Rebuilds the VW_GSATAXVTA view over sales lines (Venta with TipoTran 'V'). It adds two pivoted
' columns for each tax caption row read from master.dbo.sacampos. The caption rows are read first
' to build the extra column list, then the old view is dropped and the new one is created. The
' result of the CREATE is returned.
Imports System.Text.RegularExpressions
Imports App
Imports CydeTra

Public Class ADVista
    Public Shared Function CrearVW_GSATAXVTA()
        Dim cCapCampos As String = ""
        Dim cSQL As String = ""

        cSQL = "SELECT quote_name(CampoTitu), quote_name(CAMPOxTAX) as CapTAX, quote_name(CampoTAX) " & vbNewLine &
               "FROM master.dbo.sacampos " & vbNewLine &
               "WHERE tablaadic > 0 AND CAMPOXTAX <> '' AND TablaTitu = 'VENTA' " & vbNewLine &
               "GROUP BY Tablaadic, CampoTitu, CAmpoxTAX,CampoTAX"

        For Each TRow As Object In SharedServices.ConnectorPrimary.Tabla(cSQL).Rows
            ' Keeps only the digits of the quoted field title. These pick the
            ' Campo{n}Titu/Campo{n} pair in TablaAdic1; e.g. [Campo12] gives 12.
            Dim cAux = Regex.Replace(TRow(0).ToString, "[^0-9]", "")
            ' Each caption row adds two max(case) columns. Each column takes Campo{n} when
            ' Campo{n}Titu matches the quoted name, and is aliased with that name. max collapses
            ' the grouped rows to one value per sale line.
            cCapCampos = cCapCampos & String.Format(",max(case when tAdicVGen.Campo{0}Titu = {1} then tAdicVGen.Campo{0} end) as {1}, " & vbNewLine &
                                                    "max(case when tAdicVGen.Campo{0}Titu = {2} then tAdicVGen.Campo{0} end) as {2} ", cAux, TRow(1).ToString, TRow(2).ToString)
        Next TRow

        ' Dropped first because CREATE VIEW fails when the name already exists.
        SharedServices.ConnectorPrimary.EliminarVista("VW_GSATAXVTA")
        ' Grouping by the sale line keys with max() leaves one row per sale line. The VDTAFSAL
        ' join contributes no output columns.
        SharedServices.ConnectionString = String.Format("CREATE VIEW VW_GSATAXVTA AS select tVenta.CodSucu, tVenta.TipoTran, tVenta.numerod, tVenta.renglon" &
                       ",tVenta.coditem" & " {0}  from Venta as tVenta " &
                       "LEFT JOIN VDTAFSAL as tTaFSAL on tVenta.Codsucu = tTaFSal.codsucu   and tVenta.TipoFac = tTaFSal.TipoFac   " &
                       "And tVenta.Numerod = tTafsal.DocOrigen   And tVenta.Renglon = tTaFSal.RenglonFac   " &
                       "LEFT JOIN TablaAdic1 as tAdicVGen  On tVenta.TipoD = tAdicVGen.TipoD  And    tVenta.TipoFac  = tAdicVGen.TipoFac   " &
                       "AND tVenta.Numerod = tAdicVGen.Numero   and tVenta.Coditem = tAdicVGen.CodItem " &
                       "WHERE tVenta.TipoTran = 'V' " &
                       "group by tVenta.CodSucu, tVenta.TipoTran,tVenta.numerod, tVenta.renglon,tVenta.coditem", cCapCampos)
        Return SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
    End Function
End Class
