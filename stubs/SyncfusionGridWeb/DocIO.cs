// Stand-in for the Syncfusion DocIO document writer that the grid web control's Word export (052) uses: a
// document of sections holding tables of cells (shading, merges) and formatted text, written through NPOI as a
// Word (Office Open XML) document.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Web;
using NPOI.OpenXmlFormats.Wordprocessing;
using NPOI.XWPF.UserModel;

namespace Syncfusion.DocIO.DLS
{
    public enum FormatType { Doc, Docx }

    public enum HttpContentDisposition { Attachment, InBrowser }

    public enum CellMerge { None, Start, Continue }

    public interface IWordDocument
    {
        IWSection AddSection();
        void Save(string fileName, FormatType formatType, HttpResponse response, HttpContentDisposition disposition);
    }

    public interface IWSection
    {
        WTextBody Body { get; }
    }

    public interface IWTable
    {
        List<WTableRow> Rows { get; }
        void ResetCells(int rows, int columns);
    }

    public interface IWParagraph
    {
        IWTextRange AppendText(string text);
    }

    public interface IWTextRange
    {
        WCharacterFormat CharacterFormat { get; }
    }

    public sealed class WCharacterFormat
    {
        public string FontName { get; set; }
        public float FontSize { get; set; }
        public Color TextColor { get; set; } = Color.Empty;
        public bool Bold { get; set; }
    }

    public sealed class CellFormat
    {
        public Color BackColor { get; set; } = Color.Empty;
        public CellMerge HorizontalMerge { get; set; }
        public CellMerge VerticalMerge { get; set; }
    }

    public sealed class WTextRange : IWTextRange
    {
        internal WTextRange(string text) { Text = text; }
        public string Text { get; }
        public WCharacterFormat CharacterFormat { get; } = new WCharacterFormat();
    }

    public sealed class WParagraph : IWParagraph
    {
        internal readonly List<WTextRange> ranges = new List<WTextRange>();

        public IWTextRange AppendText(string text)
        {
            WTextRange range = new WTextRange(text);
            ranges.Add(range);
            return range;
        }
    }

    public sealed class WTableCell
    {
        internal readonly List<WParagraph> paragraphs = new List<WParagraph>();
        public CellFormat CellFormat { get; } = new CellFormat();

        public IWParagraph AddParagraph()
        {
            WParagraph p = new WParagraph();
            paragraphs.Add(p);
            return p;
        }
    }

    public sealed class WTableRow
    {
        internal WTableRow(int columns)
        {
            for (int i = 0; i < columns; i++)
                Cells.Add(new WTableCell());
        }

        public List<WTableCell> Cells { get; } = new List<WTableCell>();
    }

    public sealed class WTable : IWTable
    {
        internal int columns;
        public List<WTableRow> Rows { get; } = new List<WTableRow>();

        public void ResetCells(int rows, int columns)
        {
            this.columns = columns;
            Rows.Clear();
            for (int i = 0; i < rows; i++)
                Rows.Add(new WTableRow(columns));
        }
    }

    public sealed class WTextBody
    {
        internal readonly List<WTable> tables = new List<WTable>();

        public IWTable AddTable()
        {
            WTable table = new WTable();
            tables.Add(table);
            return table;
        }
    }

    public sealed class WSection : IWSection
    {
        public WTextBody Body { get; } = new WTextBody();
    }

    public sealed class WordDocument : IWordDocument
    {
        readonly List<WSection> sections = new List<WSection>();

        public IWSection AddSection()
        {
            WSection section = new WSection();
            sections.Add(section);
            return section;
        }

        /// <summary>Sends the document to the browser as a file named fileName.</summary>
        public void Save(string fileName, FormatType formatType, HttpResponse response, HttpContentDisposition disposition)
        {
            byte[] bytes = ToArray();
            response.Clear();
            response.ContentType = "application/msword";
            response.AddHeader("Content-Disposition", (disposition == HttpContentDisposition.Attachment ? "attachment" : "inline") + "; filename=\"" + fileName + "\"");
            response.OutputStream.Write(bytes, 0, bytes.Length);
            response.End();
        }

        static string Hex(Color c) { return c.R.ToString("X2") + c.G.ToString("X2") + c.B.ToString("X2"); }

        static ST_Merge Merge(CellMerge merge) { return merge == CellMerge.Start ? ST_Merge.restart : ST_Merge.@continue; }

        /// <summary>The document as the bytes of a Word file.</summary>
        public byte[] ToArray()
        {
            XWPFDocument doc = new XWPFDocument();
            foreach (WSection section in sections)
                foreach (WTable table in section.Body.tables)
                {
                    if (table.Rows.Count == 0 || table.columns == 0)
                        continue;
                    XWPFTable xt = doc.CreateTable(table.Rows.Count, table.columns);
                    for (int r = 0; r < table.Rows.Count; r++)
                        for (int c = 0; c < table.columns; c++)
                        {
                            WTableCell cell = table.Rows[r].Cells[c];
                            XWPFTableCell xc = xt.GetRow(r).GetCell(c);
                            CT_TcPr pr = xc.GetCTTc().AddNewTcPr();
                            if (cell.CellFormat.HorizontalMerge != CellMerge.None)
                                pr.AddNewHMerge().val = Merge(cell.CellFormat.HorizontalMerge);
                            if (cell.CellFormat.VerticalMerge != CellMerge.None)
                                pr.AddNewVMerge().val = Merge(cell.CellFormat.VerticalMerge);
                            if (!cell.CellFormat.BackColor.IsEmpty)
                                xc.SetColor(Hex(cell.CellFormat.BackColor));
                            XWPFParagraph first = xc.Paragraphs[0];
                            for (int i = 0; i < cell.paragraphs.Count; i++)
                            {
                                XWPFParagraph xp = i == 0 ? first : xc.AddParagraph();
                                foreach (WTextRange range in cell.paragraphs[i].ranges)
                                {
                                    XWPFRun run = xp.CreateRun();
                                    run.SetText(range.Text);
                                    WCharacterFormat f = range.CharacterFormat;
                                    if (f.FontName != null)
                                        run.FontFamily = f.FontName;
                                    if (f.FontSize > 0)
                                        run.FontSize = f.FontSize;
                                    if (!f.TextColor.IsEmpty)
                                        run.SetColor(Hex(f.TextColor));
                                    run.IsBold = f.Bold;
                                }
                            }
                        }
                }
            using (MemoryStream ms = new MemoryStream())
            {
                doc.Write(ms);
                return ms.ToArray();
            }
        }
    }
}
