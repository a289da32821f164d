// Stand-in of the CAD program's drawings: sheets, views and tables of a stand-in drawing file, and
// the small PDF writer behind SaveAs (one page per sheet, a text line naming document and sheet).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using SolidWorks.Interop.swconst;
using SolidWorks.Interop.swdocumentmgr;

namespace SolidWorks.Interop.sldworks
{
    /// <summary>
    /// Keeps one current sheet element that ActivateSheet, SheetNext and PasteSheet move. Views and
    /// tables are read from that sheet's child elements, and PdfFile turns the sheets into pages
    /// sized from their width and height attributes.
    /// </summary>
    internal sealed class DrawingDocument : ModelDocument, DrawingDoc
    {
        XElement current;

        public DrawingDocument(SldWorksClass app, CadFile file) : base(app, file)
        {
            current = file.Sheets.FirstOrDefault();
        }

        public string[] GetSheetNames() { return file.Sheets.Select(s => CadFile.Attr(s, "name")).ToArray(); }

        public int GetSheetCount() { return file.Sheets.Count(); }

        public bool ActivateSheet(string name)
        {
            XElement sheet = file.Sheets.FirstOrDefault(s => CadFile.Attr(s, "name") == name);
            if (sheet == null) return false;
            current = sheet;
            return true;
        }

        public Sheet GetCurrentSheet() { return current == null ? null : new SheetItem(current); }

        // Stays on the last sheet.
        public void SheetNext()
        {
            XElement next = current == null ? null : current.ElementsAfterSelf("sheet").FirstOrDefault();
            if (next != null) current = next;
        }

        // The first view is the sheet itself; the sheet's drawing views follow it.
        public View GetFirstView() { return current == null ? null : new ViewItem(this, current, null); }

        // No pointing device here: the insertion point is the sheet's origin.
        public double[] GetInsertionPoint() { return new double[3]; }

        /// <summary>
        /// Both options are ignored here, unlike SolidWorks. The copy always goes right after the
        /// current sheet and is named with the first free "(n)" suffix from 2.
        /// </summary>
        public void PasteSheet(int insertOption, int renameOption)
        {
            if (app.Clipboard == null || current == null) return;
            XElement sheet = new XElement(app.Clipboard);
            string name = CadFile.Attr(sheet, "name");
            string[] names = GetSheetNames();
            int copy = 2;
            while (names.Contains(name + "(" + copy + ")")) copy++;
            sheet.SetAttributeValue("name", name + "(" + copy + ")");
            current.AddAfterSelf(sheet);
            current = sheet;
        }

        internal ModelDoc2 OpenDocument(string pathName)
        {
            return app.Documents.FirstOrDefault(d => string.Equals(d.GetPathName(), pathName, StringComparison.OrdinalIgnoreCase));
        }

        internal string Resolve(string pathName) { return file.Resolve(pathName); }

        protected override IEnumerable<PdfFile.Page> PdfPages(bool currentSheetOnly)
        {
            IEnumerable<XElement> sheets = currentSheetOnly && current != null ? new[] { current } : file.Sheets;
            return sheets.Select(s => new PdfFile.Page(
                Path.GetFileName(file.PathName) + " - " + CadFile.Attr(s, "name"),
                SheetItem.Size(s, "width", 297), SheetItem.Size(s, "height", 210))).ToList();
        }
    }

    internal sealed class SheetItem : Sheet
    {
        readonly XElement sheet;

        public SheetItem(XElement sheet) { this.sheet = sheet; }

        public string GetName() { return CadFile.Attr(sheet, "name"); }

        public void SetName(string name) { sheet.SetAttributeValue("name", name); }

        // Paper size code, template, scale numerator and denominator, first angle, width, height (mm).
        public double[] GetProperties()
        {
            // Template, scale 1:1 and projection are fixed values here, not read from the sheet.
            return new[] { (double)swDwgPaperSizes_e.swDwgPapersUserDefined, 0, 1, 1, 0, Size(sheet, "width", 297), Size(sheet, "height", 210) };
        }

        internal static double Size(XElement sheet, string name, double fallback)
        {
            double value;
            return double.TryParse(CadFile.Attr(sheet, name), NumberStyles.Float, CultureInfo.InvariantCulture, out value) ? value : fallback;
        }
    }

    // A view of a sheet: the sheet view itself (view null) or one of its drawing views.
    internal sealed class ViewItem : View
    {
        readonly DrawingDocument drawing;
        readonly XElement sheet;
        readonly XElement view;

        public ViewItem(DrawingDocument drawing, XElement sheet, XElement view)
        {
            this.drawing = drawing;
            this.sheet = sheet;
            this.view = view;
        }

        public View GetNextView()
        {
            XElement next = view == null ? sheet.Elements("view").FirstOrDefault() : view.ElementsAfterSelf("view").FirstOrDefault();
            return next == null ? null : new ViewItem(drawing, sheet, next);
        }

        /// <summary>
        /// All zeros in this stub, whereas SolidWorks gives the view's bounding box on the sheet.
        /// </summary>
        public double[] GetOutline() { return new double[4]; }

        public string GetReferencedModelName() { return view == null ? "" : drawing.Resolve(CadFile.Attr(view, "model")); }

        public string ReferencedConfiguration { get { return view == null ? "" : CadFile.Attr(view, "configuration"); } }

        // The model when it is open in the program, else null.
        public ModelDoc2 ReferencedDocument { get { return view == null ? null : drawing.OpenDocument(GetReferencedModelName()); } }

        public TableAnnotation[] GetTableAnnotations()
        {
            return view == null ? sheet.Elements("table").Select(t => (TableAnnotation)new TableItem(t)).ToArray() : new TableAnnotation[0];
        }
    }

    internal sealed class TableItem : TableAnnotation
    {
        // The stand-in lays tables out on a plain grid (metres).
        const double RowHeight = 0.005, ColumnWidth = 0.03;
        readonly List<string[]> rows;

        public TableItem(XElement table) { rows = CadFile.TableRows(table); }

        public int RowCount { get { return rows.Count; } }

        public int ColumnCount { get { return rows.Count == 0 ? 0 : rows[0].Length; } }

        public double GetColumnWidth(int column) { return ColumnWidth; }

        public double GetRowHeight(int row) { return RowHeight; }

        public bool SaveAsText(string fileName, string separator)
        {
            File.WriteAllLines(fileName, rows.Select(r => string.Join(separator, r)));
            return true;
        }
    }

    // A minimal PDF: catalog, pages, one font, and per page one content stream with a line of text.
    internal static class PdfFile
    {
        internal sealed class Page
        {
            public readonly string Text;
            public readonly double WidthMm, HeightMm;

            public Page(string text, double widthMm, double heightMm) { Text = text; WidthMm = widthMm; HeightMm = heightMm; }
        }

        public static void Write(string pathName, IEnumerable<Page> pages)
        {
            List<Page> list = pages.ToList();
            List<string> objects = new List<string>();
            string kids = string.Join(" ", list.Select((p, i) => (4 + 2 * i) + " 0 R"));
            objects.Add("<< /Type /Catalog /Pages 2 0 R >>");
            objects.Add("<< /Type /Pages /Kids [" + kids + "] /Count " + list.Count + " >>");
            objects.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>");
            for (int i = 0; i < list.Count; i++)
            {
                string width = Points(list[i].WidthMm), height = Points(list[i].HeightMm);
                string content = "BT /F1 12 Tf 36 36 Td (" + Escape(list[i].Text) + ") Tj ET";
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " + width + " " + height + "] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (5 + 2 * i) + " 0 R >>");
                objects.Add("<< /Length " + content.Length + " >>\nstream\n" + content + "\nendstream");
            }
            StringBuilder pdf = new StringBuilder("%PDF-1.4\n");
            List<int> offsets = new List<int>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(pdf.Length);
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }
            int xref = pdf.Length;
            pdf.Append("xref\n0 ").Append(objects.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (int offset in offsets) pdf.Append(offset.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            File.WriteAllBytes(pathName, Encoding.ASCII.GetBytes(pdf.ToString()));
        }

        static string Points(double mm) { return (mm * 72 / 25.4).ToString("0.##", CultureInfo.InvariantCulture); }

        // Plain ASCII text: parentheses and backslashes escaped, other characters replaced.
        static string Escape(string text)
        {
            StringBuilder escaped = new StringBuilder();
            foreach (char c in text)
            {
                if (c == '(' || c == ')' || c == '\\') escaped.Append('\\');
                escaped.Append(c >= 32 && c < 127 ? c : '?');
            }
            return escaped.ToString();
        }
    }
}
