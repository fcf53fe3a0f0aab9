// Stands in for Excel's object model (Microsoft.Office.Interop.Excel): one sheet of cells, the selection,
// automation add-ins, and calculation of formulas of the form =Function(argument).
namespace Microsoft.Office.Interop.Excel
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Text.RegularExpressions;

    public interface _Application
    {
        Range ActiveCell { get; }
        object Selection { get; }
    }

    public class Application : _Application
    {
        internal readonly Dictionary<(int, int), Cell> Cells = new Dictionary<(int, int), Cell>();

        public Application() { Range("A1").Select(); }

        public Range ActiveCell { get; internal set; }
        public object Selection { get; internal set; }
        public AddIns AddIns { get; } = new AddIns();

        /// <summary>A cell ("A1", "$A$1") or a block ("A1:B3").</summary>
        public Range Range(string address)
        {
            var m = Regex.Match(address, @"^\$?([A-Z]+)\$?(\d+)(?::\$?([A-Z]+)\$?(\d+))?$", RegexOptions.IgnoreCase);
            // A bad address throws ArgumentException here, where Excel's Range raises a
            // COMException.
            if (!m.Success) throw new ArgumentException("Not a cell address: " + address);
            int r = int.Parse(m.Groups[2].Value), c = Column(m.Groups[1].Value);
            if (!m.Groups[3].Success) return new Range(this, r, c, 1, 1);
            int r2 = int.Parse(m.Groups[4].Value), c2 = Column(m.Groups[3].Value);
            return new Range(this, Math.Min(r, r2), Math.Min(c, c2), Math.Abs(r2 - r) + 1, Math.Abs(c2 - c) + 1);
        }

        static int Column(string letters)
        {
            return letters.ToUpperInvariant().Aggregate(0, (n, ch) => n * 26 + ch - 'A' + 1);
        }

        static readonly Regex Call = new Regex(@"^=([A-Z_]\w*)\((?:""((?:[^""]|"""")*)""|(-?\d+(?:\.\d+)?)|(\$?[A-Z]+\$?\d+))\)$", RegexOptions.IgnoreCase);

        /// <summary>Calls the add-in method named in the formula with its one argument; the other parameters take their defaults.</summary>
        internal object Calculate(string formula)
        {
            var m = Call.Match(formula);
            // Any other formula throws here, while Excel accepts and evaluates every valid
            // formula.
            if (!m.Success) throw new ArgumentException("Formula not supported: " + formula);
            object arg = m.Groups[2].Success ? m.Groups[2].Value.Replace("\"\"", "\"")
                : m.Groups[3].Success ? double.Parse(m.Groups[3].Value, CultureInfo.InvariantCulture)
                : Range(m.Groups[4].Value).Value;
            foreach (object a in AddIns.Loaded)
            {
                MethodInfo f = a.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
                    .FirstOrDefault(x => string.Equals(x.Name, m.Groups[1].Value, StringComparison.OrdinalIgnoreCase));
                if (f == null) continue;
                try
                {
                    ParameterInfo[] p = f.GetParameters();
                    return f.Invoke(a, p.Select((x, i) => i == 0 ? Convert.ChangeType(arg ?? "", x.ParameterType, CultureInfo.InvariantCulture)
                        : x.IsOptional ? x.DefaultValue : Type.Missing).ToArray());
                }
                catch (Exception) { return "#VALUE!"; }
            }
            // Errors are stored as the text "#NAME?" or "#VALUE!", where Excel's Value gives an
            // Int32 error code instead.
            return "#NAME?";
        }
    }

    /// <summary>Automation add-ins: Add creates the class of a loaded assembly whose ProgId matches.</summary>
    public class AddIns
    {
        internal readonly List<object> Loaded = new List<object>();

        public void Add(string progId)
        {
            Type t = AppDomain.CurrentDomain.GetAssemblies().SelectMany(a => a.GetTypes()).First(x =>
                string.Equals(((ProgIdAttribute)Attribute.GetCustomAttribute(x, typeof(ProgIdAttribute)))?.Value, progId, StringComparison.OrdinalIgnoreCase));
            Loaded.Add(Activator.CreateInstance(t));
        }
    }

    internal class Cell
    {
        internal object Value;
        internal string Formula;
        internal string NumberFormat;
        internal readonly Font Font = new Font();
    }

    public class Font
    {
        public string Name { get; set; }
        public double Size { get; set; }
    }

    /// <summary>
    /// A block of cells. Value, Formula, Text, NumberFormat and Font are those of its top-left cell;
    /// Rows.Count and Columns.Count give its size.
    /// </summary>
    public class Range
    {
        readonly Application app;
        readonly int row, col, rows, cols;
        readonly char kind;

        internal Range(Application app, int row, int col, int rows, int cols, char kind = 'C')
        {
            this.app = app; this.row = row; this.col = col; this.rows = rows; this.cols = cols; this.kind = kind;
        }

        Cell Cell
        {
            get
            {
                if (!app.Cells.TryGetValue((row, col), out Cell c)) app.Cells[(row, col)] = c = new Cell();
                return c;
            }
        }

        public Range Rows { get { return new Range(app, row, col, rows, cols, 'R'); } }
        public Range Columns { get { return new Range(app, row, col, rows, cols, 'K'); } }
        public int Count { get { return kind == 'R' ? rows : kind == 'K' ? cols : rows * cols; } }

        public Range Offset(int RowOffset, int ColumnOffset)
        {
            // There is no bounds check here, while Excel raises an error for an offset off the
            // sheet.
            return new Range(app, row + RowOffset, col + ColumnOffset, rows, cols);
        }

        public void Select()
        {
            app.Selection = this;
            app.ActiveCell = new Range(app, row, col, 1, 1);
        }

        public object Value
        {
            get { return Cell.Value; }
            set { Cell.Value = value; Cell.Formula = null; }
        }

        /// <summary>Setting "=..." calculates the cell; other text is stored as a constant.</summary>
        public string Formula
        {
            get { return Cell.Formula ?? Convert.ToString(Cell.Value, CultureInfo.InvariantCulture); }
            set
            {
                if (value.StartsWith("=")) { Cell.Value = app.Calculate(value); Cell.Formula = value; }
                else Value = value;
            }
        }

        /// <summary>
        /// Text ignores NumberFormat here, where Excel's Text shows the value as formatted.
        /// </summary>
        public string Text { get { return Convert.ToString(Cell.Value, CultureInfo.InvariantCulture); } }
        public string NumberFormat { get { return Cell.NumberFormat; } set { Cell.NumberFormat = value; } }
        public Font Font { get { return Cell.Font; } }
    }
}
