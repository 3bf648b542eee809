// Stands in for Microsoft Office: the Excel members that the project calls. A workbook is one sheet,
// a grid of cells in memory. Open reads a tab-separated text file into it and PrintOut writes the
// used cells as tab-separated text to the print folder (see PrintFolder.cs).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlHAlign { xlHAlignLeft }

    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();
        public bool Visible { get; set; }

        public void Quit() { }
    }

    public class Workbooks
    {
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null)
        {
            var book = new Workbook();
            string[] lines = File.ReadAllLines(Filename);
            for (int row = 0; row < lines.Length; row++)
            {
                string[] fields = lines[row].Split('\t');
                for (int column = 0; column < fields.Length; column++)
                    if (fields[column].Length > 0)
                        book.Sheet.Cells[row + 1, column + 1] = fields[column];
            }
            return book;
        }

        public Workbook Add() => new Workbook();
    }

    public class Workbook
    {
        internal readonly Worksheet Sheet = new Worksheet();

        public Workbook() { Worksheets = new Sheets(Sheet); }

        public Sheets Worksheets { get; }

        // Nothing is ever saved, so closing has nothing to do.
        public void Close(object SaveChanges = null) { }
    }

    public class Sheets
    {
        private readonly Worksheet[] sheets;

        internal Sheets(params Worksheet[] sheets) { this.sheets = sheets; }

        public object this[int Index] => sheets[Index - 1];
    }

    public class Worksheet
    {
        private readonly Dictionary<(int Row, int Column), object> values = new Dictionary<(int, int), object>();

        public Range Cells => new Range(this, 1, 1);

        // A range keeps only its top-left cell: nothing that the project calls reads its extent.
        public Range Range(object Cell1, object Cell2 = null)
        {
            string address = (string)Cell1;
            int digits = address.IndexOfAny("0123456789".ToCharArray());
            int column = 0;
            foreach (char letter in address.Substring(0, digits).ToUpperInvariant())
                column = column * 26 + letter - 'A' + 1;
            return new Range(this, int.Parse(address.Substring(digits)), column);
        }

        public void PrintOut()
        {
            var text = new StringBuilder();
            int rows = values.Keys.Select(k => k.Row).DefaultIfEmpty().Max();
            int columns = values.Keys.Select(k => k.Column).DefaultIfEmpty().Max();
            for (int row = 1; row <= rows; row++)
                text.AppendLine(string.Join("\t", Enumerable.Range(1, columns).Select(column => GetText(row, column))));
            PrintFolder.Print(text.ToString());
        }

        internal void SetValue(int row, int column, object value) => values[(row, column)] = value;

        internal string GetText(int row, int column) =>
            values.TryGetValue((row, column), out object value) ? Convert.ToString(value, CultureInfo.CurrentCulture) : "";
    }

    public class Range
    {
        private readonly Worksheet sheet;
        private readonly int row, column;

        internal Range(Worksheet sheet, int row, int column)
        {
            this.sheet = sheet;
            this.row = row;
            this.column = column;
        }

        // The cell at (row, column) counted from this range's top-left cell, as in Excel: reading gives
        // that cell's Range, writing sets its value.
        public object this[int row, int column]
        {
            get => new Range(sheet, this.row + row - 1, this.column + column - 1);
            set => sheet.SetValue(this.row + row - 1, this.column + column - 1, value);
        }

        public string Text => sheet.GetText(row, column);

        public Range EntireColumn => new Range(sheet, 1, column);

        // Formatting: kept as set, the text print-out has no use for it.
        public double ColumnWidth { get; set; }
        public Font Font { get; } = new Font();
        public Style Style { get; } = new Style();

        public void Merge() { }
    }

    public class Font
    {
        public bool Bold { get; set; }
        public double Size { get; set; }
    }

    public class Style
    {
        public XlHAlign HorizontalAlignment { get; set; }
    }
}
