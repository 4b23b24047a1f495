/*
 * Exercises Creator against a three-sheet .xlsx template that the constructor writes with NPOI.
 * Each test opens the template into a separate output path, acts through Creator, saves on close,
 * and reads the output back with NPOI to check cells, sheets, styles and merges. Dispose deletes
 * both files.
 */
using System;
using System.IO;
using System.Linq;
using JalvoRia.ExcelCreator;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.XSSF.UserModel;
using Xunit;

namespace JalvoRia.Tests
{
    public class CreatorTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance per test, so every test gets its own pair of paths.
        /// </summary>
        private readonly string template = Path.GetTempFileName() + ".xlsx";
        private readonly string output = Path.GetTempFileName() + ".xlsx";

        // A template of sheets A, B, C; A and B hold the marker **M at different cells.
        public CreatorTests()
        {
            var wb = new XSSFWorkbook();
            wb.CreateSheet("A").CreateRow(1).CreateCell(2).SetCellValue("**M");
            wb.CreateSheet("B").CreateRow(4).CreateCell(0).SetCellValue("**M");
            wb.CreateSheet("C");
            using (var fs = File.Create(template)) wb.Write(fs);
        }

        public void Dispose()
        {
            File.Delete(template);
            File.Delete(output);
        }

        private Creator Open()
        {
            var c = new Creator();
            c.OpenBook(output, template);
            return c;
        }

        private IWorkbook Saved(Creator c)
        {
            // The output file is complete only after CloseBook(true), so reading must follow it;
            // WorkbookFactory picks the format from the content.
            c.CloseBook(true);
            using (var fs = File.OpenRead(output)) return WorkbookFactory.Create(fs);
        }

        [Fact]
        public void MarkerIsFoundOnTheCurrentSheetOnlyKeepsItsCellAndLeftoversAreBlanked()
        {
            var c = Open();
            c.SheetNo = c.SheetNo2("B");
            // The marker cell stays addressable after its first write, so the second write
            // replaces it. An unknown marker throws ArgumentException, and so does B's marker when
            // sheet C is current.
            c.Cell("**M").Str = "□";
            c.Cell("**M").Str = "■";
            Assert.Throws<ArgumentException>(() => c.Cell("**Other").Str = "x");
            c.SheetNo = c.SheetNo2("C");
            Assert.Throws<ArgumentException>(() => c.Cell("**M").Str = "x");
            // Pos takes column then row, as the read at row 7, cell 3 shows.
            c.Pos(3, 7).Str = "pos";

            var wb = Saved(c);
            Assert.Equal("■", wb.GetSheet("B").GetRow(4).GetCell(0).StringCellValue);
            // A's marker was never written and comes back as a blank cell.
            Assert.Equal(CellType.Blank, wb.GetSheet("A").GetRow(1).GetCell(2).CellType);
            Assert.Equal("pos", wb.GetSheet("C").GetRow(7).GetCell(3).StringCellValue);
        }

        [Fact]
        public void CopySheetInsertsAtItsIndexAndDeleteSheetRemovesCount()
        {
            var c = Open();
            c.CopySheet(1, 1, "B1");
            // Source index 1 is B1 by now. A,B,C becomes A,B1,B,C, then A,B1,B2,B,C, and
            // DeleteSheet(3, 1) removes B to leave A,B1,B2,C.
            c.CopySheet(1, 2, "B2");
            c.SheetNo = 2;
            c.Cell("**M").Str = "copy";
            c.DeleteSheet(3, 1);

            var wb = Saved(c);
            Assert.Equal(new[] { "A", "B1", "B2", "C" }, new[] { 0, 1, 2, 3 }.Select(i => wb.GetSheetName(i)));
            Assert.Equal(4, wb.NumberOfSheets);
            Assert.Equal("copy", wb.GetSheet("B2").GetRow(4).GetCell(0).StringCellValue);
            // Only B2 was current when the marker was written, so B1's copy of the marker ends
            // blank.
            Assert.Equal(CellType.Blank, wb.GetSheet("B1").GetRow(4).GetCell(0).CellType);
        }

        [Fact]
        public void RowCopyWritesHeightStylesAndMergesOverTheTargetRow()
        {
            var c = Open();
            c.SheetNo = 2;
            var sheet = c.book.GetSheetAt(2);
            var row = sheet.CreateRow(3);
            row.HeightInPoints = 56.25f;
            var style = c.book.CreateCellStyle();
            style.BorderBottom = BorderStyle.Thin;
            row.CreateCell(1).CellStyle = style;
            sheet.AddMergedRegion(new CellRangeAddress(3, 3, 2, 4));
            sheet.CreateRow(4).CreateCell(0).SetCellValue("old");
            sheet.CreateRow(5).CreateCell(0).SetCellValue("below");
            // Copies row 3 onto row 4. The height, cell styles and the C4:E4 merge reach row 4,
            // row 4's old cell is gone, and row 5 is left alone.
            c.RowCopy(3, 4);

            var s = Saved(c).GetSheetAt(2);
            Assert.Equal(56.25f, s.GetRow(4).HeightInPoints);
            Assert.Equal(BorderStyle.Thin, s.GetRow(4).GetCell(1).CellStyle.BorderBottom);
            Assert.Null(s.GetRow(4).GetCell(0));
            Assert.Equal("below", s.GetRow(5).GetCell(0).StringCellValue);
            Assert.Equal(2, s.NumMergedRegions);
            Assert.Equal("C5:E5", s.GetMergedRegion(1).FormatAsString());
        }
    }
}
