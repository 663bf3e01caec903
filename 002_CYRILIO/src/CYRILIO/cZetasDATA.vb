' Data holders only. SAZDATA carries a version, company identity and remote settings (URL, user,
' password). TAXES holds three tax codes, and RespSQL pairs a success flag with a message.
Imports TalteRex.DAT

Namespace CYRILIO
Public Class SAZDATA
    Public Property Version As Integer
    Public Property Name As String
    Public Property Direc As String
    Public Property TaxId As String
    Public Property Remoto As Byte
    Public Property Sucu As String
    Public Property URL As String
    Public Property UserR As String
    Public Property Pass As String
End Class
Public Class TAXES
    Public Property GeneralTaxCode As String
    Public Property ReducedTaxCode As String
    Public Property AdditionalTaxCode As String
End Class
Public Class RespSQL
    Public Property Success As Boolean
    Public Property Msg As String
End Class
End Namespace
