// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraReports and DevExpress.XtraPrinting, written
// from this project's callers only, and the namespaces that files import without using. A report keeps the layout it
// was given; grid exports write real .xlsx and .xls workbooks (through the NPOI package) and a one-font .pdf table.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace DevExpress.XtraReports.UI
{
    /// <summary>A report that keeps the layout it was given and saves it back (SaveLayout).</summary>
    public class XtraReport : Component
    {
        internal byte[] Layout = Encoding.UTF8.GetBytes("<XtraReportsLayout />");

        public void SaveLayout(Stream stream) => stream.Write(Layout, 0, Layout.Length);

        public void LoadLayout(Stream stream)
        {
            using (var copy = new MemoryStream()) { stream.CopyTo(copy); Layout = copy.ToArray(); }
        }
    }
}

namespace DevExpress.XtraReports.UserDesigner
{
    /// <summary>The report designer's panel: it holds the report being designed (a new, empty one at first).</summary>
    public class XRDesignPanel : Panel
    {
        public XtraReports.UI.XtraReport Report { get; set; } = new XtraReports.UI.XtraReport();
    }
}

namespace DevExpress.XtraPrinting
{
    public enum TextExportMode { Value, Text }
    public enum XlsxExportMode { SingleFile, SingleFilePageByPage, DifferentFiles }

    /// <summary>Options of an .xlsx export: accepted; cells are always written as their displayed text.</summary>
    public class XlsxExportOptions
    {
        public XlsxExportOptions(TextExportMode textExportMode) { }
        public XlsxExportMode ExportMode { get; set; }
    }

    /// <summary>Writes rows of text cells as a workbook: .xlsx, or the older .xls format.</summary>
    static class SheetWriter
    {
        internal static void Write(List<string[]> rows, string path, bool xls)
        {
            NPOI.SS.UserModel.IWorkbook book = xls ? (NPOI.SS.UserModel.IWorkbook)new NPOI.HSSF.UserModel.HSSFWorkbook() : new NPOI.XSSF.UserModel.XSSFWorkbook();
            var sheet = book.CreateSheet("Sheet");
            for (int r = 0; r < rows.Count; r++)
            {
                var row = sheet.CreateRow(r);
                for (int c = 0; c < rows[r].Length; c++) row.CreateCell(c).SetCellValue(rows[r][c]);
            }
            using (var file = File.Create(path)) book.Write(file);
        }
    }

    /// <summary>Writes rows of text as a one-font PDF table (Helvetica, pages of 50 lines).</summary>
    static class PdfWriter
    {
        internal static void Write(List<string[]> rows, string path)
        {
            int columns = rows.Count == 0 ? 0 : rows.Max(r => r.Length);
            var widths = Enumerable.Range(0, columns).Select(c => Math.Min(30, rows.Max(r => c < r.Length ? r[c].Length : 0))).ToArray();
            var lines = rows.Select(r => string.Join("  ", r.Select((t, c) => (t.Length > widths[c] ? t.Substring(0, widths[c]) : t).PadRight(widths[c])))).ToList();
            var pages = lines.Select((l, i) => new { l, i }).GroupBy(x => x.i / 50, x => x.l).Select(g => g.ToList()).DefaultIfEmpty(new List<string>()).ToList();

            var objects = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>" };
            var kids = new List<int>();
            foreach (var page in pages)
            {
                var text = new StringBuilder("BT /F1 8 Tf 20 570 Td 10 TL\n");
                foreach (var line in page) text.Append('(').Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '\n");
                text.Append("ET");
                objects.Add("<< /Length " + Encoding.GetEncoding(1252).GetByteCount(text.ToString()) + " >>\nstream\n" + text + "\nendstream");
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objects.Count + " 0 R >>");
                kids.Add(objects.Count);
            }
            objects[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids.Select(k => k + " 0 R")) + "] /Count " + kids.Count + " >>";

            var encoding = Encoding.GetEncoding(1252);
            using (var file = File.Create(path))
            {
                var offsets = new List<long>();
                void Put(string s) { var b = encoding.GetBytes(s); file.Write(b, 0, b.Length); }
                Put("%PDF-1.4\n");
                for (int i = 0; i < objects.Count; i++) { offsets.Add(file.Position); Put((i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n"); }
                long xref = file.Position;
                Put("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n");
                foreach (var o in offsets) Put(o.ToString("D10") + " 00000 n \n");
                Put("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            }
        }
    }
}

// Namespaces that 001's files import (C# using) but take nothing from; a namespace exists only with a type in it.
namespace DevExpress.Internal { static class Namespace { } }
namespace DevExpress.ReportServer.Printing { static class Namespace { } }
namespace DevExpress.XtraBars.Docking2010.Customization { static class Namespace { } }
