// Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): only the members Recharge's exports and
// coupon import call. Real .xls and .xlsx files are read and written through NPOI; a .csv or .txt opens as one sheet.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic.FileIO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();

        // Nothing runs outside this process, so there is nothing to end.
        public void Quit() { }
    }

    public class ApplicationClass : Application { }

    public class Workbooks
    {
        // The file is read whole here and nothing stays open. A .csv or .txt (comma-separated) becomes one sheet
        // named after the file, as Excel opens it; any other file is a workbook in the format its content shows.
        public Workbook Open(string Filename)
        {
            string ext = Path.GetExtension(Filename).ToLowerInvariant();
            if (ext == ".csv" || ext == ".txt")
                return new Workbook(ReadText(Filename), null);
            using (var file = File.OpenRead(Filename))
                return new Workbook(WorkbookFactory.Create(file), Filename);
        }

        static IWorkbook ReadText(string path)
        {
            var book = new HSSFWorkbook();
            ISheet sheet = book.CreateSheet(WorkbookUtil.CreateSafeSheetName(Path.GetFileNameWithoutExtension(path)));
            using (var parser = new TextFieldParser(path) { Delimiters = new[] { "," } })
                for (int r = 0; !parser.EndOfData; r++)
                {
                    string[] fields = parser.ReadFields();
                    IRow row = sheet.CreateRow(r);
                    for (int c = 0; c < fields.Length; c++)
                        row.CreateCell(c).SetCellValue(fields[c]);
                }
            return book;
        }
    }

    public class Workbook
    {
        internal readonly IWorkbook Book;
        readonly string path;
        readonly Dictionary<string, ICellStyle> styles = new Dictionary<string, ICellStyle>();

        internal Workbook(IWorkbook book, string path)
        {
            Book = book;
            this.path = path;
            Worksheets = new Sheets(this);
        }

        public Worksheet ActiveSheet => new Worksheet(this, Book.GetSheetAt(Book.ActiveSheetIndex));

        public Sheets Worksheets { get; }

        // Writes the workbook back to the file it was opened from, in that file's format.
        public void Save()
        {
            if (path == null)
                throw new NotSupportedException("A workbook opened from a text file is not saved.");
            using (var file = File.Create(path))
                Book.Write(file);
        }

        // Open kept no file open; changes not saved are dropped with this object.
        public void Close() { }

        internal ICellStyle DateStyle(string format)
        {
            if (!styles.TryGetValue(format, out ICellStyle style))
            {
                styles[format] = style = Book.CreateCellStyle();
                style.DataFormat = Book.CreateDataFormat().GetFormat(format);
            }
            return style;
        }
    }

    public class Sheets
    {
        readonly Workbook book;

        internal Sheets(Workbook book) { this.book = book; }

        // By sheet name (any case) or by position from 1; Excel's "Invalid index" error for a sheet not there.
        public Worksheet this[object Index]
        {
            get
            {
                int i = Index is string name ? book.Book.GetSheetIndex(name) : Convert.ToInt32(Index) - 1;
                if (i < 0 || i >= book.Book.NumberOfSheets)
                    throw new COMException("Invalid index.", unchecked((int)0x8002000B));
                return new Worksheet(book, book.Book.GetSheetAt(i));
            }
        }
    }

    public class Worksheet
    {
        internal readonly Workbook Book;
        internal readonly ISheet Sheet;

        internal Worksheet(Workbook book, ISheet sheet)
        {
            Book = book;
            Sheet = sheet;
        }

        // One cell by its address, e.g. "A2".
        public Range Range(string Cell1)
        {
            var cell = new CellReference(Cell1);
            return new Range(this, cell.Row, cell.Col, cell.Row, cell.Col, 'c');
        }

        // The rectangle from the first to the last row and column that hold cells; A1 on an empty sheet.
        public Range UsedRange
        {
            get
            {
                int r1 = int.MaxValue, c1 = int.MaxValue, r2 = 0, c2 = 0;
                foreach (IRow row in Sheet)
                    if (row.FirstCellNum >= 0)
                    {
                        r1 = Math.Min(r1, row.RowNum);
                        r2 = row.RowNum;
                        c1 = Math.Min(c1, row.FirstCellNum);
                        c2 = Math.Max(c2, row.LastCellNum - 1);
                    }
                return r1 == int.MaxValue ? Range("A1") : new Range(this, r1, c1, r2, c2, 'c');
            }
        }
    }

    public class Range
    {
        readonly Worksheet sheet;
        readonly int r1, c1, r2, c2;
        readonly char kind; // 'c' counts cells, 'r' rows, 'l' columns

        internal Range(Worksheet sheet, int r1, int c1, int r2, int c2, char kind)
        {
            this.sheet = sheet;
            this.r1 = r1;
            this.c1 = c1;
            this.r2 = r2;
            this.c2 = c2;
            this.kind = kind;
        }

        public Range Rows => new Range(sheet, r1, c1, r2, c2, 'r');
        public Range Columns => new Range(sheet, r1, c1, r2, c2, 'l');
        public Range Cells => new Range(sheet, r1, c1, r2, c2, 'c');

        public int Count => kind == 'r' ? r2 - r1 + 1 : kind == 'l' ? c2 - c1 + 1 : (r2 - r1 + 1) * (c2 - c1 + 1);

        // Cells(row, column), both counted from 1 at this range's top left cell.
        public Range this[object RowIndex, object ColumnIndex]
        {
            get
            {
                int r = r1 + Convert.ToInt32(RowIndex) - 1, c = c1 + Convert.ToInt32(ColumnIndex) - 1;
                return new Range(sheet, r, c, r, c, 'c');
            }
        }

        // Sets the top left cell: numbers as numbers, dates as dates shown as dates, Nothing or DBNull as empty.
        public object Value
        {
            set
            {
                IRow row = sheet.Sheet.GetRow(r1) ?? sheet.Sheet.CreateRow(r1);
                ICell cell = row.GetCell(c1) ?? row.CreateCell(c1);
                switch (Convert.GetTypeCode(value))
                {
                    case TypeCode.Empty:
                    case TypeCode.DBNull:
                        cell.SetBlank();
                        break;
                    case TypeCode.Boolean:
                        cell.SetCellValue((bool)value);
                        break;
                    case TypeCode.DateTime:
                        var date = (DateTime)value;
                        cell.SetCellValue(date);
                        cell.CellStyle = sheet.Book.DateStyle(date.TimeOfDay == TimeSpan.Zero ? "m/d/yyyy" : "m/d/yyyy h:mm:ss");
                        break;
                    case TypeCode.String:
                    case TypeCode.Char:
                    case TypeCode.Object:
                        cell.SetCellValue(value.ToString());
                        break;
                    default:
                        cell.SetCellValue(Convert.ToDouble(value));
                        break;
                }
            }
        }

        // The top left cell as Excel shows it ("" when empty).
        public string Text
        {
            get
            {
                ICell cell = sheet.Sheet.GetRow(r1)?.GetCell(c1);
                return cell == null ? "" : new DataFormatter().FormatCellValue(cell, sheet.Sheet.Workbook.GetCreationHelper().CreateFormulaEvaluator());
            }
        }
    }
}
