' Holds totals for one Z number: exempt amount, taxable base, tax and total.
Namespace CYRILIO
Public Class cRptZDate
    Public Property ZNumber As Integer
    Public Property Exento As Decimal
    Public Property Base As Decimal
    Public Property TaxAmount As Decimal
    Public Property Total As Decimal
End Class
End Namespace
