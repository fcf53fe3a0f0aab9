// Stands in for the Data Matrix COM component behind the DMATRIXLib interop part; ZXing.Net encodes.
using ZXing;
using ZXing.Datamatrix;
using ZXing.Datamatrix.Encoder;

namespace DMATRIXLib
{
    public interface IDatamatrix
    {
        void FontEncode(string DataToEncode, int inTilde, int inEncoding, int inFormat, out string ReturnVal);
    }

    public interface Datamatrix : IDatamatrix
    {
    }

    public class DatamatrixClass : Datamatrix
    {
        // _PreferredFormat: 0 to 23 the squares, 24 to 29 the rectangles (width, height); any other value is Auto.
        static readonly int[] Sizes = { 10, 10, 12, 12, 14, 14, 16, 16, 18, 18, 20, 20, 22, 22, 24, 24, 26, 26, 32, 32, 36, 36, 40, 40,
            44, 44, 48, 48, 52, 52, 64, 64, 72, 72, 80, 80, 88, 88, 96, 96, 104, 104, 120, 120, 132, 132, 144, 144,
            18, 8, 32, 8, 26, 12, 36, 12, 36, 16, 48, 16 };

        // inEncoding is _EncodingMode (ASCII, C40, Text, Base 256), the encodation the symbol starts in;
        // inFormat is the smallest size wanted: the symbol grows (squares stay square) when the data needs it.
        public virtual void FontEncode(string DataToEncode, int inTilde, int inEncoding, int inFormat, out string ReturnVal)
        {
            var options = new DatamatrixEncodingOptions
            {
                DefaultEncodation = inEncoding >= 0 && inEncoding < 4 ? new[] { Encodation.ASCII, Encodation.C40, Encodation.TEXT, Encodation.BASE256 }[inEncoding] : Encodation.ASCII,
                SymbolShape = inFormat >= 0 && inFormat < 24 ? SymbolShapeHint.FORCE_SQUARE : SymbolShapeHint.FORCE_NONE
            };
            if (inFormat >= 0 && inFormat < 30)
                options.MinSize = new Dimension(Sizes[2 * inFormat], Sizes[2 * inFormat + 1]);
            ReturnVal = FontText.Encode(FontText.Tilde(DataToEncode, inTilde != 0), BarcodeFormat.DATA_MATRIX, options);
        }
    }
}
