// Stands in for Microsoft.Office.Interop.Excel (Office's COM interop, which needs Excel installed
// and is not served here): only the types and members ReportView calls. ClosedXML writes the file.
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlHAlign { xlHAlignCenter = -4108 }
    public enum XlVAlign { xlVAlignCenter = -4108 }
    public enum XlLineStyle { xlContinuous = 1 }
    public enum XlSaveAsAccessMode { xlNoChange = 1 }

    public class Application
    {
        public bool DisplayAlerts { get; set; }
        public bool Visible { get; set; }
        public Workbooks Workbooks { get; } = new Workbooks();
        public void Quit() { }
    }

    public class Workbooks
    {
        /// <summary>
        /// The template is ignored: the workbook starts with one empty sheet.
        /// </summary>
        public Workbook Add(object Template) => new Workbook();
    }

    public class Workbook
    {
        private readonly XLWorkbook wb = new XLWorkbook();
        public Workbook() { ActiveSheet = new Worksheet(wb.AddWorksheet()); }
        public object ActiveSheet { get; }

        /// <summary>
        /// Only the file name is used. An existing file is replaced, as Excel does with alerts off.
        /// </summary>
        public void SaveAs(object Filename, object FileFormat, object Password, object WriteResPassword,
            object ReadOnlyRecommended, object CreateBackup, XlSaveAsAccessMode AccessMode, object ConflictResolution,
            object AddToMru, object TextCodepage, object TextVisualLayout, object Local) => wb.SaveAs((string)Filename);
        public void Close() => wb.Dispose();
    }

    public class Worksheet
    {
        private readonly IXLWorksheet ws;
        internal Worksheet(IXLWorksheet ws) { this.ws = ws; Range = Cells = new Range(ws, null); }
        public string Name { get => ws.Name; set => ws.Name = value; }
        public Range Cells { get; }
        public Range Range { get; }
    }

    public class Range
    {
        private readonly IXLWorksheet ws;
        private readonly IXLRange range;    // null for the whole sheet
        internal Range(IXLWorksheet ws, IXLRange range) { this.ws = ws; this.range = range; }
        private IXLStyle Style => range == null ? ws.Style : range.Style;
        private IXLColumns EachColumn => ws.Columns(range.RangeAddress.FirstAddress.ColumnNumber, range.RangeAddress.LastAddress.ColumnNumber);

        /// <summary>
        /// Cells[row, column]: a read gives the cell as a Range, a write sets its value.
        /// </summary>
        public object this[int row, int column]
        {
            get => new Range(ws, ws.Cell(row, column).AsRange());
            set => ws.Cell(row, column).Value = XLCellValue.FromObject(value);
        }

        /// <summary>
        /// Range[cell1, cell2]: the block from one cell to the other.
        /// </summary>
        public Range this[object cell1, object cell2] => new Range(ws, ws.Range(((Range)cell1).range.FirstCell(), ((Range)cell2).range.LastCell()));

        public Range EntireColumn => this;
        public Range Columns => this;
        public Font Font => new Font { style = Style };
        public Borders Borders => new Borders { style = Style };
        public void Merge() => range.Merge();
        public void AutoFit() => EachColumn.AdjustToContents();
        public double ColumnWidth { set => EachColumn.Width = value; }
        // Centre is the only alignment the callers set.
        public XlHAlign HorizontalAlignment { set => Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center; }
        public XlVAlign VerticalAlignment { set => Style.Alignment.Vertical = XLAlignmentVerticalValues.Center; }
    }

    public class Font
    {
        internal IXLStyle style;
        public double Size { set => style.Font.FontSize = value; }
        public bool Bold { set => style.Font.Bold = value; }
    }

    public class Borders
    {
        internal IXLStyle style;
        // A continuous line, the only style the callers set, is ClosedXML's thin border.
        public XlLineStyle LineStyle { set => style.Border.OutsideBorder = style.Border.InsideBorder = XLBorderStyleValues.Thin; }
    }
}
