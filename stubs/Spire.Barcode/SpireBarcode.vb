' Stand-in for Spire.Barcode used by GamePOS: the members TicketsFrm calls, encoding with ZXing.Net.

Public Enum BarCodeType
    Code128
    QRCode
End Enum

Public Enum ResolutionType
    Graphics
End Enum

Public Enum QRCodeECL
    H
End Enum

Public Class BarcodeSettings
    Public Property Type As BarCodeType
    Public Property BarHeight As Single
    ' Sizes are taken as pixels; GamePOS sets GraphicsUnit.Pixel.
    Public Property Unit As GraphicsUnit = GraphicsUnit.Pixel
    ' The image always fits the code (AutoResize); ImageWidth and ImageHeight are kept but not used.
    Public Property AutoResize As Boolean = True
    Public Property BorderWidth As Single
    Public Property TopMargin As Single
    Public Property BottomMargin As Single
    Public Property LeftMargin As Single
    Public Property RightMargin As Single
    Public Property ShowText As Boolean = True
    Public Property Data As String
    Public Property ResolutionType As ResolutionType
    ' Narrowest bar (or QR module) width in pixels.
    Public Property X As Single = 1
    Public Property ImageHeight As Single
    Public Property ImageWidth As Single
    Public Property QRCodeECL As QRCodeECL

    ' No key is accepted: nothing is stored or unlocked, so every image carries the evaluation line.
    Public Shared Sub ApplyKey(key As String)
    End Sub
End Class

Public Class BarCodeGenerator
    Private ReadOnly Setting As BarcodeSettings

    Public Sub New(settings As BarcodeSettings)
        Setting = settings
    End Sub

    Public Function GenerateImage() As Image
        Dim w As New ZXing.BarcodeWriter()
        If Setting.Type = BarCodeType.QRCode Then
            w.Format = ZXing.BarcodeFormat.QR_CODE
            ' H is the only level GamePOS asks for.
            w.Options = New ZXing.QrCode.QrCodeEncodingOptions() With {.ErrorCorrection = ZXing.QrCode.Internal.ErrorCorrectionLevel.H}
        Else
            w.Format = ZXing.BarcodeFormat.CODE_128
        End If
        w.Options.Margin = 0
        w.Options.PureBarcode = Not Setting.ShowText
        ' The module count at one pixel each gives the size for X pixels a module.
        Dim m = w.Encode(Setting.Data)
        Dim px As Integer = Math.Max(1, CInt(Setting.X))
        w.Options.Width = m.Width * px
        w.Options.Height = If(Setting.Type = BarCodeType.QRCode, m.Height * px, Math.Max(1, CInt(Setting.BarHeight)))
        Dim code As Bitmap = w.Write(Setting.Data)

        ' The evaluation line goes in a band below the code, clear of it.
        Const Band As Integer = 12
        Dim l As Integer = CInt(Setting.LeftMargin), t As Integer = CInt(Setting.TopMargin)
        Dim img As New Bitmap(l + code.Width + CInt(Setting.RightMargin), t + code.Height + CInt(Setting.BottomMargin) + Band)
        Using g = Graphics.FromImage(img), f As New Font(FontFamily.GenericSansSerif, 8, GraphicsUnit.Pixel)
            g.Clear(Color.White)
            g.DrawImage(code, l, t, code.Width, code.Height)
            g.DrawString("Evaluation Version", f, Brushes.Black, New RectangleF(0, img.Height - Band, img.Width, Band),
                         New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
        End Using
        code.Dispose()
        Return img
    End Function
End Class
