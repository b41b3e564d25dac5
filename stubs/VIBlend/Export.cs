// Stand-in for VIBlend's grid export, written from this program's calls (frmAnalytics): writes the
// grid's current view (plain, grouped or pivot) as an Excel 2003 XML (SpreadsheetML) workbook.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;

namespace VIBlend.WinForms.DataGridView.DataExport
{
    /// <summary>
    /// Writes one worksheet. When the column hierarchy is visible, it writes one header row per
    /// level of the deepest column path, padded with empty strings. One row follows per shown row,
    /// led by its caption when LeadShown. Numbers become Number cells and everything else text, and
    /// IO or access errors give false.
    /// </summary>
    public class GridExport
    {
        private const string Ns = "urn:schemas-microsoft-com:office:spreadsheet";

        public bool ExportToExcelXML(vDataGridView grid, string fileName)
        {
            try
            {
                using (var w = XmlWriter.Create(fileName, new XmlWriterSettings { Indent = true }))
                {
                    w.WriteProcessingInstruction("mso-application", "progid=\"Excel.Sheet\"");
                    w.WriteStartElement("", "Workbook", Ns);
                    w.WriteAttributeString("xmlns", "ss", null, Ns);
                    w.WriteStartElement("", "Worksheet", Ns);
                    w.WriteAttributeString("ss", "Name", Ns, "Sheet1");
                    w.WriteStartElement("", "Table", Ns);
                    bool lead = grid.LeadShown;
                    if (grid.ColumnsHierarchy.Visible)
                    {
                        var paths = grid.ShownColumns.Select(c => vDataGridView.Path(c).ToList()).ToList();
                        int depth = paths.Count == 0 ? 0 : paths.Max(p => p.Count);
                        for (int d = 0; d < depth; d++)
                            Row(w, lead, "", paths.Select(p => (object)(d < p.Count ? p[d] : "")));
                    }
                    foreach (var r in grid.ShownRows)
                        Row(w, lead, r.Caption, grid.ShownColumns.Select(c =>
                        {
                            object v = grid.Cell(r, c);
                            return vDataGridView.IsNumber(v) ? v : grid.CellText(r, c);
                        }));
                    w.WriteEndDocument();
                }
                return true;
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException)
            {
                return false;
            }
        }

        private static void Row(XmlWriter w, bool lead, string caption, System.Collections.Generic.IEnumerable<object> values)
        {
            w.WriteStartElement("", "Row", Ns);
            foreach (var v in lead ? new object[] { caption }.Concat(values) : values)
            {
                w.WriteStartElement("", "Cell", Ns);
                w.WriteStartElement("", "Data", Ns);
                bool number = vDataGridView.IsNumber(v);
                w.WriteAttributeString("ss", "Type", Ns, number ? "Number" : "String");
                w.WriteString(number ? Convert.ToString(v, CultureInfo.InvariantCulture) : (string)v);
                w.WriteEndElement();
                w.WriteEndElement();
            }
            w.WriteEndElement();
        }
    }
}
