// Stands in for Microsoft Office: the Word members that the project calls. A document is a list of
// paragraphs in memory, each followed by the tables placed after it. PrintOut writes the paragraphs and
// the tables' rows (cells tab-separated) as text, in document order, to the print folder (see
// PrintFolder.cs).
using System.Collections.Generic;
using System.Linq;
using System.Text;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Word
{
    public enum WdRulerStyle { wdAdjustProportional }

    public class Application
    {
        public Documents Documents { get; } = new Documents();
        public bool Visible { get; set; }

        public void Quit() { }
    }

    public class Documents
    {
        public _Document Add() => new Document();
    }

    public interface _Document
    {
        Paragraphs Paragraphs { get; }
        Tables Tables { get; }
        void PrintOut();
        void Close(object SaveChanges = null);
    }

    internal class Document : _Document
    {
        public Paragraphs Paragraphs { get; } = new Paragraphs();
        public Tables Tables { get; } = new Tables();

        public void PrintOut()
        {
            var text = new StringBuilder();
            foreach (Paragraph paragraph in Paragraphs.List)
            {
                text.AppendLine(paragraph.Range.Text);
                foreach (Table table in paragraph.Tables)
                    foreach (Cell[] row in table.RowList)
                        text.AppendLine(string.Join("\t", row.Select(cell => cell.Range.Text)));
            }
            PrintFolder.Print(text.ToString());
        }

        // Nothing is ever saved, so closing has nothing to do.
        public void Close(object SaveChanges = null) { }
    }

    public class Paragraphs
    {
        internal readonly List<Paragraph> List = new List<Paragraph>();

        public Paragraph Add()
        {
            var paragraph = new Paragraph(this);
            List.Add(paragraph);
            return paragraph;
        }

        public Paragraph Last => List[List.Count - 1];
    }

    public class Paragraph
    {
        internal readonly List<Table> Tables = new List<Table>();

        internal Paragraph(Paragraphs owner) { Range = new Range(owner, this); }

        public Range Range { get; }

        // Spacing: kept as set, the text print-out has no use for it.
        public float SpaceBefore { get; set; }
        public float SpaceAfter { get; set; }
    }

    // A paragraph's text or a table cell's text.
    public class Range
    {
        private readonly Paragraphs owner;
        internal readonly Paragraph Paragraph;

        internal Range(Paragraphs owner, Paragraph paragraph)
        {
            this.owner = owner;
            Paragraph = paragraph;
        }

        public string Text { get; set; } = "";
        public Font Font { get; } = new Font();

        // A new empty paragraph right after this one; the tables placed after this one stay with it.
        public void InsertParagraphAfter() =>
            owner.List.Insert(owner.List.IndexOf(Paragraph) + 1, new Paragraph(owner));
    }

    public class Font
    {
        public bool Bold { get; set; }
        public bool Underline { get; set; }
    }

    public class Tables
    {
        // The table follows the paragraph of Range, after the tables already placed there.
        public Table Add(Range Range, int NumRows, int NumColumns)
        {
            var table = new Table(NumRows, NumColumns);
            Range.Paragraph.Tables.Add(table);
            return table;
        }
    }

    public class Table
    {
        internal readonly List<Cell[]> RowList = new List<Cell[]>();

        internal Table(int rows, int columns)
        {
            Columns = new Columns();
            Rows = new Rows(this, columns);
            for (int i = 0; i < rows; i++)
                Rows.Add();
        }

        public Columns Columns { get; }
        public Rows Rows { get; }

        public Cell Cell(int Row, int Column) => RowList[Row - 1][Column - 1];
    }

    public class Rows
    {
        private readonly Table table;
        private readonly int columns;

        internal Rows(Table table, int columns)
        {
            this.table = table;
            this.columns = columns;
        }

        public void Add() => table.RowList.Add(Enumerable.Range(0, columns).Select(i => new Cell()).ToArray());
    }

    public class Columns
    {
        public Column this[int Index] => new Column();
    }

    public class Column
    {
        // Widths only shape the page, which the text print-out has not.
        public void SetWidth(float ColumnWidth, WdRulerStyle RulerStyle) { }
    }

    public class Cell
    {
        public Range Range { get; } = new Range(null, null);
    }
}
