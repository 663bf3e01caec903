Imports Newtonsoft.Json
Imports TalteRex

Public Class SELBERIX
    ' The data-source values (cConfig.oOtraFuenteDatos.FuenteDatos), one definition read by ADHibrid.getHDoc too.
    ' ADAPIEXPAN's and TransactionLoader's values are not visible anywhere in the code (FiscalCatalog.getFuentesDatos
    ' reads them through hidden strings): each stands under its adapter's name until they are.
    Friend Const cnASAlegra As String = "API_ALEGRA"
    Friend Const cnASAQBO As String = "API_QBO"
    Friend Const cnASIQBD As String = "API_QBD"
    Friend Const cnASADSAGESQL As String = "SAGE_ODBC"
    Friend Const cnASADSAPSQL As String = "SAPSQL"
    Friend Const cnASADHANAODBC As String = "HANAODBC"
    Friend Const cnASADOdoo As String = "API_ODOO"
    Friend Const cnASAExpan As String = "ADAPIEXPAN"
    Friend Const cnApiAppan As String = "APPAN"
    Friend Const cnApiCredPA As String = "PA_CREDIT"
    Friend Const cnASAMasterCont As String = "MASTERCONT"
    Friend Const cnIntegAMemas As String = "TransactionLoader"
    Friend Const cnASAZoho As String = "API_ZOHO"
    Friend Const cnASAOfiBarman As String = "OFIBARMAN"

    ''' <summary>
    ''' An empty sale (no number, no items): what an unknown source, or a document its source does not find, yields.
    ''' ProcessTransaction records it as a document without items and sends nothing.
    ''' </summary>
    Friend Shared Function EmptySale() As CydeTra.cTransERP
        Return New CydeTra.cTransERP With {.NumeroD = "", .FechaE = Now, .lItemsTrans = New List(Of CydeTra.cItemTrans)}
    End Function

    Public Shared Function getObtenerDatos(oTF As CydeTra.cCydeTra) As CydeTra.cCydeTra
        ' APICredPA is handed this incoming transaction, while every other source receives oTF.
        Dim oTransERP1 As CydeTra.cTransERP = oTF.oTransERP

        '20200819 Se necesita que el rescate de la información tenga el parámetro de IsReEnvio
        Dim bReEnvio = oTF.oTransERP.ReEnvio

        ' Each loader returns a new transaction, so the resend flag saved above is lost unless it
        ' is copied back after the Select.
        Select Case oTF.oConfig.oOtraFuenteDatos.FuenteDatos
            Case cnASAlegra
                oTransERP1 = SELBERIXAlegra.ObtenerDatos(oTF)
                'ADIQBO Oscuro-QuickBooks
            Case cnASAQBO
                oTransERP1 = ADAPIQBO.ObtenerDatos(oTF)
                'ADIQBD Campos libres-QuickBase
            Case cnASIQBD
                oTransERP1 = QbdAdapter.ObtenerDatos(oTF)
                'ADSBO Sage-Summa
            Case cnASADSAGESQL
                oTransERP1 = SageOdbcGateway.ObtenerDatos(oTF)
            Case cnASADSAPSQL
                oTransERP1 = ADSAPSQL.ObtenerDatos(oTF)
            Case cnASADHANAODBC
                oTransERP1 = ADHANAODBC.ObtenerDatos(oTF)
            Case cnASADOdoo
                oTransERP1 = SELBERIXOdoo.ObtenerDatos(oTF)

                'Cuando Incorporan una transaccion en Odoo el Factor de la Factura de Origen solo debe ser 1,
                'Sin embargo, NO sucede asi cuando se incorpora una NC,esta trae el factor de la
                'Factura de origen.Por esta razon se Agrego el valor False en la variable de No Multiplicar factor
                If oTF.oConfig.CodPais = "VEN" Then

                    ' This only turns the multiply-by-factor flag on and never clears it. A factor
                    ' of 0, negative or 1 leaves the setting as it was.
                    If oTransERP1.Factor > 0 AndAlso oTransERP1.Factor <> 1 Then
                        oTF.oConfig.MutiplicarFactor = True
                    End If
                End If


            Case cnASAExpan
                oTransERP1 = ADAPIEXPAN.ObtenerDatos(oTF)
            Case cnApiAppan
                oTransERP1 = ADAPPAN.ObtenerDatos(oTF)
            Case cnApiCredPA
                oTransERP1 = APICredPA.ObtenerDatos(oTransERP1)
            Case cnASAMasterCont
                oTransERP1 = ADMasterCont.ObtenerDatos(oTF)
            Case cnIntegAMemas
                oTransERP1 = TransactionLoader.ObtenerDatos(oTF)
            Case cnASAZoho
                oTransERP1 = ZohoApi.ObtenerDatos(oTF)
            Case cnASAOfiBarman
                oTransERP1 = ADOfiBarman.ObtenerDatos(oTF)
            Case Else
                ' An unknown source yields an empty sale with no items, so later steps still get a
                ' non-null list.
                oTransERP1 = EmptySale()
        End Select


        '20200819 Se reasigna si es reenvio o no
        oTransERP1.ReEnvio = bReEnvio

        oTF.oTransERP = oTransERP1

        ' When oFactElec is Nothing, the comparison is Nothing and this block is skipped.
        If oTF.oConfig.oFactElec?.Testeo = False Then
            ' A demo license that pulls from another data source is forced into test mode.
            If App.SharedServices.LicenseResponse.IsDemo And oTF.oConfig.UsarOtraFuenteDatos Then
                oTF.oConfig.oFactElec.Testeo = True
            End If
        End If

        Select Case oTF.oConfig.CodPais
            Case "VEN"
                oTransERP1.lItemsTrans = TransactionAdjuster.ActualizarUnidad(oTransERP1.lItemsTrans)
        End Select

        Return oTF

    End Function

    Public Shared Function putTransaccion(oTF As CydeTra.cCydeTra) As Boolean

        ' Sources not listed here get no report back. The function returns True whether or not a
        ' report is sent.
        Select Case oTF.oConfig.oOtraFuenteDatos.FuenteDatos
            Case cnASADSAPSQL
                ADSAPSQL.putRespuesta(oTF)
            Case cnASADHANAODBC
                ADHANAODBC.putRespuesta(oTF)
            Case cnApiCredPA
                APICredPA.putRespuesta(oTF)
            Case cnASADOdoo
                Select Case oTF.oConfig.CodPais
                    Case "VEN"
                        SELBERIXOdoo.putImpFiscalVEN(oTF)
                End Select

            Case cnApiAppan
                ADAPPAN.putRespuesta(oTF)
        End Select

        Return True

    End Function

End Class
