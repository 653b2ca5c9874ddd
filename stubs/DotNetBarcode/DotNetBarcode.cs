// Stand-in for the DotNetBarcode library, which no package registry serves, for APPRON's QR export
// (src/appron/resultfrm.vb and src/APPRON70/Form_Result.cs). It holds just the enums and members
// those callers set and call: QRSave encodes the text as UTF-8 bytes in a QR code with the QRCoder
// package, at the error correction level and version set, and saves the picture as a JPEG file.
using System.Drawing;
using System.Drawing.Imaging;
using QRCoder;

public class DotNetBarcode
{
    public enum Types { QRCode }
    public enum QRTextTypes { Automatic, AnyBinary }
    // Level M recovers about 15% of the code; the values are QRCoder's levels.
    public enum QRECCRates { ECC15 = (int)QRCodeGenerator.ECCLevel.M, M = ECC15 }
    // The values are QRCoder's requested versions; -1 lets it pick the smallest that fits.
    public enum QRVersions { Automatic = -1 }
    public enum SaveFileTypes { JPG, JPEG = JPG }

    public Types Type { get; set; }
    public QRTextTypes QRSetTextType { get; set; }
    public QRECCRates QRSetECCRate { get; set; } = QRECCRates.M;
    public QRVersions QRSetVersion { get; set; } = QRVersions.Automatic;
    public SaveFileTypes SaveFileType { get; set; }

    // Saves the QR code of text to fileName as a JPEG, size pixels to a module.
    public void QRSave(string text, string fileName, int size)
    {
        using (var generator = new QRCodeGenerator())
        using (var data = generator.CreateQrCode(text, (QRCodeGenerator.ECCLevel)QRSetECCRate, true, false,
                   QRCodeGenerator.EciMode.Default, (int)QRSetVersion))
        using (var code = new QRCode(data))
        using (Bitmap picture = code.GetGraphic(size))
            picture.Save(fileName, ImageFormat.Jpeg);
    }
}
