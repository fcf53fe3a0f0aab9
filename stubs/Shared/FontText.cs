// Shared by the 2D stand-ins (QRCodeBarcode, DMATRIXLib, AZTLib, PDF417Lib, PritaLio) for the
// vendor components' FontEncode: tilde processing and the font text they all return.
// Font text: one line per row of modules, top row first, each module a character, '1' dark and
// '0' light; lines are separated by "\n" (none after the last). MaxiCode gives its 33 rows of 30.
using System.Text.RegularExpressions;
using ZXing.Common;

internal static class FontText
{
    // "~NNN" is the character of decimal code NNN.
    internal static string Tilde(string data, bool apply)
    {
        return apply ? Regex.Replace(data, "~([0-9]{3})", m => ((char)int.Parse(m.Groups[1].Value)).ToString()) : data;
    }

    internal static string Rows(BitMatrix m)
    {
        return m.ToString("1", "0", "\n").TrimEnd('\n');
    }

    internal static string Encode(string data, ZXing.BarcodeFormat format, EncodingOptions options)
    {
        options.Margin = 0;
        return Rows(new ZXing.MultiFormatWriter().encode(data, format, 0, 0, options.Hints));
    }
}
