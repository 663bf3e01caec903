' Generates test documents for a branch at its first station: test clients first, then invoices,
' then credit notes tied to the first invoice and debit notes tied to the second.
Imports MiveZa.ADColVP
Imports CydeTra

Public Class TFVPCol


    Public Shared Function putDocumentosPruebas(oC As cConfig, iFact As Integer, iNC As Integer, iND As Integer)
        ' Nothing is generated when the branch code is empty, yet True is still returned.
        If oC.CodSucu.Length > 0 Then
            putClientesPruebas()
            Dim sNumFact As String = ""
            Dim sNumFactF As String = ""

            For i As Integer = 1 To iFact
                Dim oRes As TalteRex.cRespTran = putTransacciones(oC.CodSucu, oC.CodEsta(0), ADColVP.DOC_TIPO_FACTURA, i, "")
                ' Only the numbers of invoices 1 and 2 are kept; with iFact below 2, the matching
                ' note reference stays empty.
                If i = 1 Then
                    sNumFact = oRes.NUMEROD
                ElseIf i = 2 Then
                    sNumFactF = oRes.NUMEROD
                End If
            Next

            For i As Integer = 1 To iNC
                Dim oRes As TalteRex.cRespTran = putTransacciones(oC.CodSucu, oC.CodEsta(0), ADColVP.DOC_TIPO_NOTA_CREDITO, i, sNumFact)
            Next

            For i As Integer = 1 To iND
                Dim oRes As TalteRex.cRespTran = putTransacciones(oC.CodSucu, oC.CodEsta(0), ADColVP.DOC_TIPO_NOTA_DEBITO, i, sNumFactF)
            Next
        End If

        Return True
    End Function


End Class
