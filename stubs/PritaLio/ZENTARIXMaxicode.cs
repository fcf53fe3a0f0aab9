// Stands in for the MaxiCode COM component behind the PritaLio interop part; Debian's zint encodes.
using System;
using System.Diagnostics;
using System.Text;
using ZXing.Common;

namespace PritaLio
{
    public interface IIDAMaxicode
    {
        void FontEncode(string DataToEncode, int mode, out string ReturnVal);
    }

    public interface ZENTARIXMaxicode : IIDAMaxicode
    {
    }

    public class ZENTARIXMaxicodeClass : ZENTARIXMaxicode
    {
        // mode is 2 to 6. Modes 2 and 3 take "postal code,country,service class," before the
        // message: the first three comma-separated fields (country and service class up to 3 digits).
        public virtual void FontEncode(string DataToEncode, int mode, out string ReturnVal)
        {
            string args = "--dump -b 57 --mode=" + mode, data = DataToEncode;
            if (mode == 2 || mode == 3)
            {
                var f = data.Split(new[] { ',' }, 4);
                if (f.Length < 4)
                    throw new ArgumentException("Mode " + mode + " data starts with postal code,country,service class,");
                args += " --primary=\"" + f[0] + f[1].PadLeft(3, '0') + f[2].PadLeft(3, '0') + "\"";
                data = f[3];
            }
            var zint = Process.Start(new ProcessStartInfo("zint", args + " -i -")
            {
                UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true, RedirectStandardError = true
            });
            var input = new UTF8Encoding(false).GetBytes(data);
            zint.StandardInput.BaseStream.Write(input, 0, input.Length);
            zint.StandardInput.Close();
            var rows = zint.StandardOutput.ReadToEnd().Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
            var error = zint.StandardError.ReadToEnd();
            zint.WaitForExit();
            if (rows.Length != 33)
                throw new ArgumentException(error.Trim());
            var m = new BitMatrix(30, 33);
            for (int y = 0; y < 33; y++)
            {
                var bits = Convert.ToUInt32(rows[y].Replace(" ", ""), 16);
                for (int x = 0; x < 30; x++)
                    m[x, y] = (bits >> (31 - x) & 1) != 0;
            }
            ReturnVal = FontText.Rows(m);
        }
    }
}
