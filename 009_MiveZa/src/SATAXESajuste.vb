''' <summary>
''' Holds four decimal tax amounts: `TaxA`, `TaxB`, `TaxC` and `TaxIGTF`.
''' </summary>
Public Class SATAXESajuste
    Property TaxA As Decimal
    Property TaxB As Decimal
    Property TaxC As Decimal
    Property TaxIGTF As Decimal
End Class
