/*
 * Builds a small two-sheet book with NPOI in .xlsx or .xls form and converts it to PDF or page
 * images through PdfCreator or Creator.SavePdf. It then reads the PDF back with PDFsharp to check
 * page count, title and encryption. Each instance works in its own random temporary directory,
 * which Dispose deletes with its contents.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;
using JalvoRia.ExcelCreator;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using Xunit;

namespace JalvoRia.Tests
{
    public class PdfTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());

        public PdfTests() { Directory.CreateDirectory(dir); }
        public void Dispose() { Directory.Delete(dir, true); }

        // Two sheets; A1 (100 pt wide, 30 pt high) holds Japanese text, a red fill and thin borders.
        private static IWorkbook Book(IWorkbook book)
        {
            ISheet sheet = book.CreateSheet("第1面");
            ICellStyle style = book.CreateCellStyle();
            style.BorderTop = style.BorderBottom = style.BorderLeft = style.BorderRight = BorderStyle.Thin;
            style.FillForegroundColor = NPOI.HSSF.Util.HSSFColor.Red.Index;
            style.FillPattern = FillPattern.SolidForeground;
            // NPOI widths are in 1/256 of a character: 100 pt / 0.75 = 133.3 px, divided by 7 px
            // per character is about 19.05, and × 256 gives about 4876.
            sheet.SetColumnWidth(0, (int)(100 / 0.75 / 7 * 256));
            IRow row = sheet.CreateRow(0);
            row.HeightInPoints = 30;
            row.CreateCell(0).SetCellValue("調査報告書");
            row.GetCell(0).CellStyle = style;
            book.CreateSheet("第2面").CreateRow(0).CreateCell(0).SetCellValue("二枚目");
            return book;
        }

        private string Save(IWorkbook book, string name)
        {
            string path = Path.Combine(dir, name);
            using (FileStream fs = File.Create(path)) book.Write(fs);
            return path;
        }

        private static PdfDocument Read(byte[] pdf, string password = null)
        {
            // A null password suits an unencrypted file; an encrypted one opened without its
            // password throws.
            return PdfReader.Open(new MemoryStream(pdf), password, PdfDocumentOpenMode.Import);
        }

        // PDFsharp's reader hands back a UTF-16 text string as its raw bytes.
        private static string Title(PdfDocument doc)
        {
            // The raw bytes start with the 2-byte UTF-16 big-endian byte order mark, so decoding
            // skips them.
            return Encoding.BigEndianUnicode.GetString(doc.Info.Title.Select(c => (byte)c).ToArray(), 2, doc.Info.Title.Length - 2);
        }

        [Fact]
        public void FileToPdfWithTitleUserPasswordAndOnePageEventPerPage()
        {
            string pdfPath = Path.Combine(dir, "out.pdf");
            var creator = new PdfCreator(Save(Book(new XSSFWorkbook()), "book.xlsx")) { PdfQuality = 72, PdfTitle = "報告書", PdfUserPassword = "user" };
            var pages = new List<int>();
            // Packs page and total into one number, so page 1 of 2 gives 12 and page 2 of 2 gives
            // 22. This holds only while there are fewer than 10 pages.
            creator.View.PDFPageSaved += (s, e) => pages.Add(e.PageNumber * 10 + e.TotalPage);

            Assert.Equal(ErrorNo.Normal, creator.SaveAs(pdfPath));

            Assert.True(creator.IsPdfSaved);
            Assert.Equal(new[] { 12, 22 }, pages);
            byte[] pdf = File.ReadAllBytes(pdfPath);
            // The user password encrypts the file, so opening it without the password must fail.
            Assert.ThrowsAny<Exception>(() => Read(pdf));
            PdfDocument doc = Read(pdf, "user");
            Assert.Equal(2, doc.PageCount);
            Assert.Equal("報告書", Title(doc));
        }

        [Fact]
        public void XlsStreamToPdfStreamWithoutEncryptionLeavesNoTemporaryFile()
        {
            // TemporaryPath is static, so it is reset in finally to keep other tests from writing
            // into this directory.
            Document.TemporaryPath = dir;
            try
            {
                byte[] xls;
                using (var ms = new MemoryStream()) { Book(new HSSFWorkbook()).Write(ms); xls = ms.ToArray(); }
                var source = new MemoryStream();
                source.Write(xls, 0, xls.Length);	// 書き終えた位置のまま渡す
                var creator = new PdfCreator(source, ExcelFileType.xls)
                    { PdfQuality = 72, PdfUserPassword = "user", PdfEncryptionType = PdfEncryptionType.NoneEncryption };
                // Constructing from a stream has already written one temporary file into dir.
                // SaveAs must remove it, as the Empty check afterwards shows.
                Assert.Single(Directory.GetFiles(dir));
                var output = new MemoryStream();

                Assert.Equal(ErrorNo.Normal, creator.SaveAs(output));

                // NoneEncryption wins over the user password, so the output opens with no
                // password.
                Assert.Equal(2, Read(output.ToArray()).PageCount);
                Assert.Empty(Directory.GetFiles(dir));
            }
            finally
            {
                Document.TemporaryPath = null;
            }
        }

        [Fact]
        public void LoadedBookIsConvertedAndEmptyMissingOrUnwritableGiveErrors()
        {
            var output = new MemoryStream();
            Assert.Equal(ErrorNo.Normal, new PdfCreator(new JalvoRia.ExcelCreator.Xlsx.XlsxCore((XSSFWorkbook)Book(new XSSFWorkbook()))) { PdfQuality = 72 }.SaveAs(output));
            Assert.Equal(2, Read(output.ToArray()).PageCount);

            // Failures come back as error numbers rather than exceptions. A workbook with no
            // sheets and a missing file both give CreatePdfFailed at SaveAs, and an empty output
            // path gives FilePathIncorrect.
            Assert.Equal(ErrorNo.CreatePdfFailed, new PdfCreator(new JalvoRia.Xls.XlsCore(new HSSFWorkbook())).SaveAs(new MemoryStream()));
            Assert.Equal(ErrorNo.CreatePdfFailed, new PdfCreator(Path.Combine(dir, "none.xlsx")).SaveAs(new MemoryStream()));
            Assert.Equal(ErrorNo.FilePathIncorrect, new PdfCreator(Save(Book(new XSSFWorkbook()), "book.xlsx")).SaveAs(""));
        }

        [Fact]
        public void PageImagesInTheImageTypeShowFillAndStopEndsTheRun()
        {
            var creator = new PdfCreator(Save(Book(new HSSFWorkbook()), "book.xls")) { PdfQuality = 72, PdfImageType = ImageType.Png };
            var images = new List<Image>();
            // Setting Stop in the first page's handler ends the run, so only one image arrives
            // although the book has two sheets.
            creator.View.ImagePageSaved += (s, e) => { images.Add(e.Image); e.Stop = true; };

            Assert.Equal(ErrorNo.Normal, creator.SaveImage());

            Image image = Assert.Single(images);
            Assert.Equal(ImageFormat.Png, image.RawFormat);
            // Letter is 8.5 × 11 in, which is 612 × 792 px at 72 dpi.
            var bitmap = new Bitmap(image);
            // HSSF's default page: Letter, margins 0.75 inch left, 1 inch top; at 72 dpi a point is a pixel.
            Assert.Equal(new Size(612, 792), bitmap.Size);
            // With the 54 px left and 72 px top margins, x = 104 is mid-cell. At that x, y = 77 is
            // inside the red fill, y = 102 is the bottom border at 30 pt, and y = 112 is white
            // paper below.
            Assert.Equal(Color.Red.ToArgb(), bitmap.GetPixel(54 + 50, 72 + 5).ToArgb());
            Assert.Equal(Color.Black.ToArgb(), bitmap.GetPixel(54 + 50, 72 + 30).ToArgb());
            Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(54 + 50, 72 + 40).ToArgb());
        }

        [Fact]
        public void CreatorWritesItsBookThroughPdfOptionWithinThePrintArea()
        {
            IWorkbook book = Book(new XSSFWorkbook());
            ISheet sheet = book.GetSheetAt(0);
            // Rows 2 to 200 make the first sheet run over several pages unless the print area
            // A1:A10 is applied.
            for (int r = 1; r < 200; r++) sheet.CreateRow(r).CreateCell(0).SetCellValue(r);
            book.SetPrintArea(0, "$A$1:$A$10");
            var creator = new Creator();
            creator.OpenBook(Path.Combine(dir, "out.xlsx"), Save(book, "template.xlsx"));
            creator.PdfOption.Title = "PDF 報告書";
            creator.PdfOption.Quality = 72;
            creator.PdfOption.UserPassword = "user";
            creator.PdfOption.ApplyPrintArea = true;
            string pdfPath = Path.Combine(dir, "out.pdf");

            Assert.Equal(ErrorNo.Normal, creator.SavePdf(pdfPath));

            PdfDocument doc = Read(File.ReadAllBytes(pdfPath), "user");
            Assert.Equal("PDF 報告書", Title(doc));
            // With the print area applied, the first sheet fits one page and the second sheet adds
            // one more. Without it, the 200 rows need more pages and the count goes above 2.
            Assert.Equal(2, doc.PageCount);
            creator.PdfOption.ApplyPrintArea = false;
            Assert.Equal(ErrorNo.Normal, creator.SavePdf(pdfPath));
            Assert.True(Read(File.ReadAllBytes(pdfPath), "user").PageCount > 2);
        }
    }
}
