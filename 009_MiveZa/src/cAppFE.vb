''' <summary>
''' Plain data holder for the ElectronicInvoiceId and Fiscasl strings.
''' </summary>
Public Class cAppFE
    Public Property ElectronicInvoiceId As String
    Public Property Fiscasl As String
End Class
