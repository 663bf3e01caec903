' Encodes sData as a QR code at error-correction level Q with 6-pixel modules and stores the image
' as a JPEG in memory. It hands the image and the transaction to SpoolerQueries and returns its
' success flag.
Imports QRCoder

Public Class QrCreacion
    Public Shared Function QrSalvar(oV As CydeTra.cTransERP, sData As String) As Boolean
        Dim qrGenerator As New QRCodeGenerator
        Dim qrCodeData As QRCodeData = qrGenerator.CreateQrCode(sData, QRCodeGenerator.ECCLevel.Q)
        Dim Qr As New QRCode(qrCodeData)
        Dim img As Bitmap = Qr.GetGraphic(6)
        Dim mst As IO.MemoryStream = New IO.MemoryStream()
        img.Save(mst, System.Drawing.Imaging.ImageFormat.Jpeg)
        Return SpoolerQueries.putTotalApp_SAFACT_Imagen(oV, mst)
    End Function

End Class
