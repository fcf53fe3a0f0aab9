// Stands in for the Aztec COM component behind the AZTLib interop part; ZXing.Net encodes.
using ZXing;
using ZXing.Aztec;

namespace AZTLib
{
    public interface IAztec
    {
        void FontEncode(string DataToEncode, int ProcessTilde, int ErrorCorrectionLevel, int ReadIntialization, out string ReturnVal);
    }

    public interface Aztec : IAztec
    {
    }

    public class AztecClass : Aztec
    {
        // ErrorCorrectionLevel is the least error correction in percent of the data; 0 keeps ZXing's 33.
        // ZXing has no reader initialization symbol, and Encoder2D always passes 0.
        public virtual void FontEncode(string DataToEncode, int ProcessTilde, int ErrorCorrectionLevel, int ReadIntialization, out string ReturnVal)
        {
            var options = new AztecEncodingOptions();
            if (ErrorCorrectionLevel > 0)
                options.ErrorCorrection = ErrorCorrectionLevel;
            ReturnVal = FontText.Encode(FontText.Tilde(DataToEncode, ProcessTilde != 0), BarcodeFormat.AZTEC, options);
        }
    }
}
