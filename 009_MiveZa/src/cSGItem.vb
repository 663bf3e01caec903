''' <summary>
''' Holds one item's ID, record number, description, five custom text fields, purchasing and sales
''' unit GUIDs, stocking unit and UPC or SKU code; it has no behaviour.
''' </summary>
Public Class cSGItem
    Public Property ItemID As String
    Public Property ItemRecordNumber As Integer
    Public Property ItemDescription As String
    Public Property CustomField1 As String
    Public Property CustomField2 As String
    Public Property CustomField3 As String
    Public Property CustomField4 As String
    Public Property CustomField5 As String
    Public Property PurchasingUMGUID As String
    Public Property SalesUMGUID As String
    Public Property StockingUM As String
    Public Property UPC_SKU As String
End Class
