// Stands in for the QR Code control that QRCodeFontEncoder.vb creates; ZXing.Net encodes.
using ZXing.QrCode.Internal;

namespace IDAutomation.Windows.Forms.QRCodeBarcode
{
    public class QRCodeBarcode
    {
        public enum EncodingModes { Numeric, Alphanumeric, Byte }
        public enum ErrorCorrectionLevels { Low, Medium, Quality, High }
        public enum Versions
        {
            Auto, Version1, Version2, Version3, Version4, Version5, Version6, Version7, Version8, Version9, Version10,
            Version11, Version12, Version13, Version14, Version15, Version16, Version17, Version18, Version19, Version20,
            Version21, Version22, Version23, Version24, Version25, Version26, Version27, Version28, Version29, Version30,
            Version31, Version32, Version33, Version34, Version35, Version36, Version37, Version38, Version39, Version40
        }

        // ZXing picks the encoding mode from the data itself, so mode is not applied.
        public string FontEncode(string text, bool tilde, EncodingModes mode, Versions version, ErrorCorrectionLevels level)
        {
            var options = new ZXing.QrCode.QrCodeEncodingOptions
            {
                ErrorCorrection = new[] { ErrorCorrectionLevel.L, ErrorCorrectionLevel.M, ErrorCorrectionLevel.Q, ErrorCorrectionLevel.H }[(int)level],
                QrVersion = version == Versions.Auto ? (int?)null : (int)version
            };
            return FontText.Encode(FontText.Tilde(text, tilde), ZXing.BarcodeFormat.QR_CODE, options);
        }
    }
}
