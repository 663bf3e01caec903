Imports TfhkaNet
Imports CydeTra
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Instrumentation
Imports TalteRex
Imports Newtonsoft.Json
Imports QRCoder
Imports App

''' <summary>
''' Ensures the clients group of SAAGRUPOS ("GRUP"/"CLIE") has an additional table carrying an
''' EMAILFEL column. It always returns 0, so callers learn nothing from the result.
''' </summary>
Public Class ADFEL

    Public Shared Function crearTablaAdicionalEmailFEL()



        Dim oGrp As cSAAGRUPOSAliasGrp = SpoolerQueries.getSAAGRUPOSAliasGrp("GRUP", "CLIE")

        ' A table is created only when the group has no table number and no table exists. It takes
        ' the slot after TablaAdicUlt, e.g. TablaAdicUlt 3 gives TADICIONAL4, registers that name
        ' in the TABLAS1 row TABLA='C', then adds the column.
        If oGrp.TablaAdic = 0 And Not oGrp.TablaAdicExiste Then
            'creo tabla adic al grupo
            Dim nTablaAdic As Integer = oGrp.TablaAdicUlt + 1
            Dim sNombreTablaAdic As String = String.Format("TADICIONAL{0}", nTablaAdic)
            ConnectionString = String.Format("UPDATE TABLAS1 SET NOMBRETABLA{0} = '{1}' WHERE TABLA='C'", nTablaAdic, sNombreTablaAdic)
            Dim bRes As Boolean = ConnectorPrimary.Ejecutar(ConnectionString)

            ConnectionString = String.Format("ALTER TABLE TADICIONAL{0} ADD EMAILFEL Varchar(50)", nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic, nTablaAdic)
            bRes = ConnectorPrimary.Ejecutar(ConnectionString)
        Else
            ' An existing table is not altered; the user is only told which field to add by hand.
            If oGrp.TablaAdicExiste Then
                'la tabla ya esta, pero no el campo
                'debo añadir campo de tabla de grupo
                Dim nTablaAdic As Integer = oGrp.TablaAdicUlt + 1
                Dim sNombreTablaAdic As String = String.Format("TADICIONAL{0}", nTablaAdic)
                MsgBox(String.Format("La tabla Adicional de Clientes {0} debe tener un campo EMAILFEL tipo STRING, Vigente, Disponible para modificacion", sNombreTablaAdic), MsgBoxStyle.Exclamation, ProgramInfo.sNombre)
            End If
        End If

        Return 0
    End Function


End Class
