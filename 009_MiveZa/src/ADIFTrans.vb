Imports CydeTra
Imports CydeTra.Extensiones
Imports App

Public Class ADIFTrans

    ''' <summary>
    ''' Returns every row whose FECHATICKS falls within the whole calendar days from dtDesde to
    ''' dtHasta. Each row's Datos text is decompressed and parsed as JSON into a cCydeTra.
    ''' </summary>
    Public Shared Function getTotalApp_IFTrans(dtDesde As Date, dtHasta As Date) As List(Of cCydeTra)

        Dim lRes As New List(Of cCydeTra)
        Dim iTcksDesde As Long = dtDesde.Date.Ticks
        ' The upper bound is midnight of the day after dtHasta minus one tick, so BETWEEN covers
        ' all of dtHasta's day and the time parts of both inputs are ignored.
        Dim iTcksHasta As Long = dtHasta.Date.AddDays(1).AddTicks(-1).Ticks

        ConnectionString = String.Format("SELECT * FROM TOTALAPP_IFTRANS WHERE FECHATICKS BETWEEN {0} AND {1}", iTcksDesde, iTcksHasta)
        Dim listIfT = ConnectorPrimary.Listas(Of cTotalApp_IFTrans)(ConnectionString)

        For Each oIfT In listIfT
            Dim daToZip As String = ZipHelper.DescomprimirString(oIfT.Datos)
            Dim oJson As cCydeTra = daToZip.toObj(Of cCydeTra)
            ' Each returned object receives the tick value of the row it was read from.
            oJson.oTransERP.V = oIfT.FechaTicks
            lRes.Add(oJson)
        Next

        Return lRes

    End Function

    Public Shared Function getTotalApp_IFTrans(ByRef sEstacion As String) As List(Of cTotalApp_IFTrans)

        ' Quotes are doubled before being embedded in the SQL text. This overload and the next two
        ' return the raw rows, with Datos left as stored.
        ConnectionString = String.Format("SELECT * FROM TOTALAPP_IFTRANS WHERE ESTACION='{0}'", Replace(sEstacion, "'", "''"))
        Return ConnectorPrimary.Listas(Of cTotalApp_IFTrans)(ConnectionString)

    End Function

    Public Shared Function getTotalApp_IFTrans(ByRef iTicks As Long) As List(Of cTotalApp_IFTrans)

        ConnectionString = String.Format("SELECT * FROM TOTALAPP_IFTRANS WHERE FECHATICKS={0}", iTicks)
        Return ConnectorPrimary.Listas(Of cTotalApp_IFTrans)(ConnectionString)

    End Function

    Public Shared Function getTotalApp_IFTrans(ByRef lTicks As List(Of Long)) As List(Of cTotalApp_IFTrans)

        ' Ticks are joined as a comma list, e.g. {5, 9} becomes IN (5,9).
        Dim sList As String = String.Join(",", lTicks)
        ConnectionString = String.Format("SELECT * FROM TOTALAPP_IFTRANS WHERE FECHATICKS IN ({0})", sList)
        Return ConnectorPrimary.Listas(Of cTotalApp_IFTrans)(ConnectionString)

    End Function

    Public Shared Function putTotalApp_IFTrans(ByRef iTicks As Long, ByRef sEstacion As String, ByRef b64Json As String)

        ' Stores one row with b64Json written as given. The date-range reader passes DATOS through
        ' ZipHelper.DescomprimirString, so it can only parse text stored in that form.
        ConnectionString = String.Format("INSERT INTO TOTALAPP_IFTRANS (FECHATICKS,ESTACION,DATOS) VALUES ({0},'{1}','{2}')", iTicks, Replace(sEstacion, "'", "''"), Replace(b64Json, "'", "''"))
        Return ConnectorPrimary.Ejecutar(ConnectionString)

    End Function

    ''' <summary>
    ''' Same insert built from a row object; returns whatever ConnectorPrimary.Ejecutar returns.
    ''' </summary>
    Public Shared Function putTotalApp_IFTrans(ByRef oIFTrans As cTotalApp_IFTrans)

        ConnectionString = String.Format("INSERT INTO TOTALAPP_IFTRANS (FECHATICKS,ESTACION,DATOS) VALUES ({0},'{1}','{2}')", oIFTrans.FechaTicks, Replace(oIFTrans.Estacion, "'", "''"), Replace(oIFTrans.Datos, "'", "''"))
        Return ConnectorPrimary.Ejecutar(ConnectionString)

    End Function

End Class
