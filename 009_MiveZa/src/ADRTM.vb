' Updates the layout rows of report 9000603 in SBMREP for an invoice or a delivery note page
' width, then saves the report file from disk and returns the version the connector gives back.
' The SBMREP rows change before the report is saved.
Imports App

Public Class ADRTM
    Public Shared Function putFormatos(bFactura As Boolean, oFileInfo As IO.FileInfo)
        ''-Traer el documento
        Dim sPath As String = oFileInfo.DirectoryName

        ' Report name is the file name without its extension, e.g. Venta.rtm gives Venta.
        Dim sNomRepo As String = oFileInfo.Name.Replace(oFileInfo.Extension, "")
        ' Width in mm goes into Ancho_Columna: True (invoice) gives 101 and False (delivery note)
        ' gives 151.
        Dim iAnchoPag As Integer = If(bFactura, 101, 151)

        '-Factura --> 101 mm
        '-Nota de Entrega --> 151 mm
        SharedServices.ConnectionString = String.Format(
            "update SBMREP set Largo_Columna = 864, Filas_Maxima = 11, Ancho_Columna = '{1}' " &
            "where codigo = '9000603'; " & vbNewLine &
            "update SBMREP set Filas_Maxima = 3 where Tipo_Reporte = 3 and codigo = '9000603'; " & vbNewLine &
            "delete SBMREP where Origen_Datos = 31 and Codigo = '9000603'; ",
            sNomRepo, iAnchoPag)
        SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        ''-Grabando el documento
        Dim lVers As Long = SharedServices.ConnectorPrimary.putReportBuilder(sPath, sNomRepo, True, 9000603)

        Return lVers
    End Function
End Class
