// Stand-in for the DotNetBarcode barcode writer (not served): the members the viewer's machine-info view
// calls (a QR code of the machine id and Code128 command barcodes drawn onto a Graphics), drawn through ZXing.Net.
using System.Drawing;
using System.Drawing.Drawing2D;
using ZXing;
using ZXing.Common;
using ZXing.QrCode;
using ZXing.QrCode.Internal;
using ZXing.Rendering;

public class DotNetBarcode
{
    public enum Types { QRCode, Code128C }
    public enum QRECCRates { Low, Medium, Quartile, High }
    public enum QRTextTypes { UTF8, ShiftJIS }
    public enum QRVersions { Automatic = 0, Version1 = 1, Version2, Version3, Version4, Version5, Version6, Version7, Version8, Version9, Version10 }

    private readonly Types type;

    public DotNetBarcode(Types type) => this.type = type;

    public QRECCRates QRSetECCRate { get; set; } = QRECCRates.Medium;
    public QRTextTypes QRSetTextType { get; set; } = QRTextTypes.UTF8;
    public QRVersions QRSetVersion { get; set; } = QRVersions.Automatic;
    public string FontName { get; set; } = "Arial";
    public float FontSize { get; set; } = 10;

    /// <summary>
    /// Draws the text as a QR code with its top left at (x, y) in a square of SizeUnits × size pixels, whatever its version
    /// (as the viewer's machine information lays it out: size 20 is the 900 px square above the machine's text).
    /// </summary>
    public void QRWriteBar(string text, int x, int y, int size, Graphics g)
    {
        var options = new QrCodeEncodingOptions
        {
            ErrorCorrection = QRSetECCRate == QRECCRates.High ? ErrorCorrectionLevel.H
                : QRSetECCRate == QRECCRates.Quartile ? ErrorCorrectionLevel.Q
                : QRSetECCRate == QRECCRates.Low ? ErrorCorrectionLevel.L : ErrorCorrectionLevel.M,
            CharacterSet = QRSetTextType == QRTextTypes.UTF8 ? "UTF-8" : "Shift_JIS",
            Margin = 0,
        };
        if (QRSetVersion != QRVersions.Automatic) options.QrVersion = (int)QRSetVersion;
        var matrix = new QRCodeWriter().encode(text, BarcodeFormat.QR_CODE, 0, 0, options.Hints);
        var module = (float)SizeUnits * size / matrix.Width;
        for (var row = 0; row < matrix.Height; row++)
        {
            for (var col = 0; col < matrix.Width; col++)
            {
                if (matrix[col, row]) g.FillRectangle(Brushes.Black, x + col * module, y + row * module, module, module);
            }
        }
    }

    /// <summary>The side of a QR code in units of its size argument.</summary>
    public const int SizeUnits = 45;

    /// <summary>Draws the text as a barcode of this writer's type into the rectangle, with the text under the bars.</summary>
    public void WriteBar(string text, int x, int y, int width, int height, Graphics g)
    {
        var writer = new BarcodeWriter
        {
            Format = type == Types.QRCode ? BarcodeFormat.QR_CODE : BarcodeFormat.CODE_128,
            Options = new EncodingOptions { Width = width, Height = height, Margin = 0, PureBarcode = false },
            Renderer = new BitmapRenderer { TextFont = new Font(FontName, FontSize) },
        };
        using (var bmp = writer.Write(text))
        {
            var mode = g.InterpolationMode;
            g.InterpolationMode = InterpolationMode.NearestNeighbor;
            g.DrawImage(bmp, new Rectangle(x, y, width, height));
            g.InterpolationMode = mode;
        }
    }
}
