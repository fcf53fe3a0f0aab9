// Stands in for the PDF417 COM component behind the PDF417Lib interop part; ZXing.Net encodes.
using System.Linq;
using ZXing;
using ZXing.Common;
using ZXing.PDF417;
using ZXing.PDF417.Internal;

namespace PDF417Lib
{
    public interface IPDF
    {
        void FontEncode(string DataToEncode, int inEccLevel, int inColumnSpecify, int inRowSpecify, int inTruncate, int inMode, int inTilde, out string ReturnVal);
    }

    public interface PDF : IPDF
    {
    }

    public class PDFClass : PDF
    {
        // inEccLevel 1 to 8 is that level, 0 lets ZXing choose by data length; inColumnSpecify and
        // inRowSpecify fix the data columns (1 to 30) and rows (3 to 90), 0 leaves them to ZXing;
        // inTruncate nonzero makes the compact (truncated) form; inMode is _PDFModeValue: Binary byte
        // compaction, Numeric numeric compaction, Text ZXing's mixed text/numeric/byte compaction.
        public virtual void FontEncode(string DataToEncode, int inEccLevel, int inColumnSpecify, int inRowSpecify, int inTruncate, int inMode, int inTilde, out string ReturnVal)
        {
            var options = new PDF417EncodingOptions
            {
                Margin = 0,
                AspectRatio = PDF417AspectRatio.A1,
                ErrorCorrection = inEccLevel > 0 && inEccLevel < 9 ? (PDF417ErrorCorrectionLevel)inEccLevel : PDF417ErrorCorrectionLevel.AUTO,
                Compact = inTruncate != 0,
                Compaction = inMode == 0 ? Compaction.BYTE : inMode == 2 ? Compaction.NUMERIC : Compaction.AUTO
            };
            BitMatrix m;
            // Rows alone: the fewest columns whose symbol holds the data in exactly that many rows.
            for (int c = inColumnSpecify > 0 ? inColumnSpecify : 1, r = inRowSpecify; ; c++)
            {
                options.Dimensions = new Dimensions(c, inColumnSpecify > 0 || r > 0 ? c : 30, r > 0 ? r : 3, r > 0 ? r : 90);
                try
                {
                    m = new PDF417Writer().encode(FontText.Tilde(DataToEncode, inTilde != 0), BarcodeFormat.PDF_417, 0, 0, options.Hints);
                    break;
                }
                catch (WriterException) when (inColumnSpecify <= 0 && r > 0 && c < 30)
                {
                }
            }
            // ZXing turns a symbol taller than wide a quarter turn; every row starts dark, so turn it back.
            if (!Enumerable.Range(0, m.Height).All(y => m[0, y]))
            {
                var t = new BitMatrix(m.Height, m.Width);
                for (int y = 0; y < m.Width; y++)
                    for (int x = 0; x < m.Height; x++)
                        t[x, y] = m[y, m.Height - 1 - x];
                m = t;
            }
            ReturnVal = FontText.Rows(m);
        }
    }
}
