/*
 * Fills a template workbook and saves it under another name. OpenBook loads the template through
 * NPOI and records the output path, and it must run before any other call because every method
 * reads book. Callers pick a sheet with SheetNo, then reach cells either by their "**" marker text
 * (Cell) or by column and row (Pos). They write strings through CellItem and place pictures
 * through DrawingItem, and can also copy rows, clone sheets or delete sheets. Marker cells are
 * found once per sheet and cached in markers. CloseBook blanks any marker text left unwritten
 * before writing the file. The Pdf* properties only take effect when SavePdf copies them into a
 * PdfCreator.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.Util;

namespace JalvoRia.ExcelCreator
{
    /// <summary>
    /// テンプレートを開いて出力ブックを作り、"**" マーカーまたは位置で指定したセルへ書き込む。
    /// ブックの処理は NPOI (.xlsx / .xls) に任せる。
    /// </summary>
    public partial class Creator
    {
        // 読み込んだブック
        internal IWorkbook book;
        // 保存先のファイル名
        private string fileName;
        // シートごとのマーカーとそのセル (シートで初めて探すときに作る。書き込んだ後も同じセルを指す)
        private readonly Dictionary<ISheet, Dictionary<string, ICell>> markers = new Dictionary<ISheet, Dictionary<string, ICell>>();

        public Creator()
        {
            PdfOption = new PdfOption(this);
        }

        /// <summary>PDF の設定</summary>
        public PdfOption PdfOption { get; }

        /// <summary>テンプレートを読み込み、fileName へ保存する出力ブックとして開く</summary>
        public void OpenBook(string fileName, string templateFile)
        {
            // The template is opened read-only and its stream is closed once WorkbookFactory has
            // built the workbook. Output goes only to fileName, in CloseBook.
            using (var fs = new FileStream(templateFile, FileMode.Open, FileAccess.Read))
            {
                book = WorkbookFactory.Create(fs);
            }
            // Kept for CloseBook, which writes the workbook to this path.
            this.fileName = fileName;
        }

        /// <summary>ブックを閉じる。save が true なら、書き込まれなかったマーカーを空白にして保存する</summary>
        public void CloseBook(bool save)
        {
            // With save false nothing is written; the workbook reference is simply dropped.
            if (save)
            {
                for (int i = 0; i < book.NumberOfSheets; i++)
                {
                    // MarkerCells scans the sheet again here rather than using the cache, so it
                    // only finds cells whose text still starts with "**". For example, a "**Total"
                    // cell that received Str = "100" is left alone, while one never written is
                    // blanked.
                    foreach (ICell c in MarkerCells(book.GetSheetAt(i))) c.SetCellType(CellType.Blank);
                }
                // FileMode.Create replaces any existing file at fileName.
                using (var fs = new FileStream(fileName, FileMode.Create))
                {
                    book.Write(fs);
                }
            }
            book = null;
        }

        /// <summary>カレントシートの番号 (0 から)</summary>
        public int SheetNo { get; set; }

        /// <summary>シート名からシート番号を返す</summary>
        public int SheetNo2(string name)
        {
            // NPOI returns -1 when no sheet has this name.
            return book.GetSheetIndex(name);
        }

        /// <summary>カレントシートでマーカー ("**名前") のあるセル</summary>
        public CellItem Cell(string marker)
        {
            // The cache is keyed by the ISheet object, so each sheet is scanned at most once per
            // Creator.
            ISheet sheet = book.GetSheetAt(SheetNo);
            if (!markers.TryGetValue(sheet, out Dictionary<string, ICell> map))
            {
                // The first lookup on a sheet collects all its marker cells. If two cells hold the
                // same marker text, the one found later (lower row, or later in the row)
                // overwrites the earlier one in the map.
                markers[sheet] = map = new Dictionary<string, ICell>();
                foreach (ICell c in MarkerCells(sheet)) map[c.StringCellValue] = c;
            }
            // Keys are the full cell text, so the argument must include the prefix, as in
            // Cell("**Name"). A cached cell stays reachable after it has been written.
            if (!map.TryGetValue(marker, out ICell cell)) throw new ArgumentException("マーカーがシートにありません: " + marker);
            return new CellItem(cell);
        }

        // シートでマーカー ("**" で始まる文字列) を持つセル
        private static IEnumerable<ICell> MarkerCells(ISheet sheet)
        {
            // The range runs from FirstRowNum to LastRowNum; rows inside it that were never
            // created come back null and are skipped.
            for (int r = sheet.FirstRowNum; r <= sheet.LastRowNum; r++)
            {
                IRow row = sheet.GetRow(r);
                if (row == null) continue;
                foreach (ICell c in row.Cells)
                {
                    // Only cells of string type count. A formula cell that evaluates to "**..." is
                    // not a marker.
                    if (c.CellType == CellType.String && c.StringCellValue.StartsWith("**")) yield return c;
                }
            }
        }

        /// <summary>カレントシートの列 col、行 row (どちらも 0 から) のセル</summary>
        public CellItem Pos(int col, int row)
        {
            // CellUtil.GetRow and CellUtil.GetCell create the row and the cell when they are
            // missing, so any position yields a usable cell.
            return new CellItem(CellUtil.GetCell(CellUtil.GetRow(row, book.GetSheetAt(SheetNo)), col));
        }

        /// <summary>カレントシートの行 src を行 dst へ複写する (高さ、書式、値、結合)</summary>
        public void RowCopy(int src, int dst)
        {
            ISheet sheet = book.GetSheetAt(SheetNo);
            IRow old = sheet.GetRow(dst);
            // NPOI の CopyRow は複写先に行があると下へ挿入し、高さは写さない: 先に取り除いて上書きにし、高さを写す
            if (old != null) sheet.RemoveRow(old);
            // The source row must exist, since its height is read from sheet.GetRow(src).
            sheet.CopyRow(src, dst).Height = sheet.GetRow(src).Height;
        }

        /// <summary>シート src の複写を名前 name でシート番号 dst の位置に入れる</summary>
        public void CopySheet(int src, int dst, string name)
        {
            // CloneSheet appends the copy with a generated name. The copy is then renamed to name
            // and moved to position dst, so name must not clash with an existing sheet name.
            ISheet copy = book.CloneSheet(src);
            book.SetSheetName(book.GetSheetIndex(copy), name);
            book.SetSheetOrder(name, dst);
        }

        /// <summary>シート番号 index から count 枚のシートを削除する</summary>
        public void DeleteSheet(int index, int count)
        {
            // The same index is removed each time because later sheets shift down. For example,
            // index 2 with count 3 removes the sheets originally at 2, 3 and 4.
            for (int i = 0; i < count; i++)
            {
                book.RemoveSheetAt(index);
            }
        }

        /// <summary>
        /// These PDF settings are read only by SavePdf. PdfQuality defaults to 960, yen-sign
        /// replacement defaults to on, and encryption defaults to RC4_128.
        /// </summary>
        public string PdfTitle { get; set; }
        public string PdfAuthor { get; set; }
        public string PdfSubject { get; set; }
        public string PdfApplication { get; set; }
        public string PdfProducer { get; set; }
        public ImageType PdfImageType { get; set; }
        public string[] PdfEmbedFonts { get; set; }
        public int PdfQuality { get; set; } = 960;
        public int PdfPatternQuality { get; set; }
        public bool PdfIsReplaceYenSign { get; set; } = true;
        public string PdfOwnerPassword { get; set; }
        public string PdfUserPassword { get; set; }
        public PdfEncryptionType PdfEncryptionType { get; set; } = PdfEncryptionType.RC4_128;
        public PdfPermit PdfPermit { get; set; }
        public string[][] PdfEUDCFiles { get; set; }
        public bool PdfIsRegacyFontStyle { get; set; }
        public bool ApplyPrintArea { get; set; }
        public StreamMode PdfStreamMode { get; set; }
        public bool PdfReCalcValue { get; set; }

        /// <summary>1 つのセル</summary>
        public class CellItem
        {
            /// <summary>
            /// Only Creator creates CellItem, through Cell or Pos; each one wraps a single NPOI
            /// cell.
            /// </summary>
            internal CellItem(ICell cell)
            {
                NpoiCell = cell;
            }

            /// <summary>NPOI のセル (罫線を引く呼び出し元が使う)</summary>
            public ICell NpoiCell { get; }

            /// <summary>文字列を書き込む</summary>
            public string Str
            {
                // This property is write-only, and the cell becomes a string cell holding value.
                set { NpoiCell.SetCellValue(value); }
            }

            /// <summary>このセルに置く図</summary>
            public DrawingItem Drawing
            {
                // Each read returns a new DrawingItem for the same cell, so nothing is kept
                // between calls.
                get { return new DrawingItem(NpoiCell); }
            }
        }

        /// <summary>セルに置く図</summary>
        public class DrawingItem
        {
            private readonly ICell cell;

            internal DrawingItem(ICell cell)
            {
                this.cell = cell;
            }

            /// <summary>
            /// 画像をセルの左上から (offsetX, offsetY) ずらして width x height で置く (単位はピクセル)。
            /// 5, 6 番目の引数は呼び出し元が 0 を渡すだけで使わない。
            /// </summary>
            public void AddImage(Image image, double offsetX, double offsetY, double unused1, double unused2, double width, double height)
            {
                ISheet sheet = cell.Sheet;
                IWorkbook wb = sheet.Workbook;
                // 印刷に耐えるよう表示の 3 倍の画素で埋め込む
                byte[] data;
                // The bitmap is resampled to three times the requested pixel size and stored as
                // JPEG. For example, width 100 and height 50 give a 300 x 150 JPEG that is still
                // placed over 100 x 50 pixels.
                using (var bmp = new Bitmap(image, (int)Math.Round(width * 3), (int)Math.Round(height * 3)))
                using (var ms = new MemoryStream())
                {
                    bmp.Save(ms, ImageFormat.Jpeg);
                    data = ms.ToArray();
                }
                bool xls = wb is HSSFWorkbook;
                Func<int, double> colPx = c => sheet.GetColumnWidthInPixels(c);
                // Row height is converted from points to pixels at 96 per inch, so a 15 pt row is
                // 20 px. A missing row uses the sheet's default height.
                Func<int, double> rowPx = r => (sheet.GetRow(r)?.HeightInPoints ?? sheet.DefaultRowHeightInPoints) * 96 / 72;
                // セル内の位置: xlsx は EMU、xls は列幅の 1/1024・行高の 1/256
                Func<double, int, int> dx = (px, c) => (int)(xls ? px * 1024 / colPx(c) : px * Units.EMU_PER_PIXEL);
                Func<double, int, int> dy = (px, r) => (int)(xls ? px * 256 / rowPx(r) : px * Units.EMU_PER_PIXEL);
                // 図はセルの左上より前には置けない (セル内のずれは 0 以上)
                offsetX = Math.Max(0, offsetX);
                offsetY = Math.Max(0, offsetY);
                // 右下の端: 幅・高さの分だけ列と行をたどる
                double x = offsetX + width, y = offsetY + height;
                // Subtracting whole column widths (and row heights) moves the far corner into the
                // cell where it ends. For example, starting at column 2 with 64 px columns,
                // offsetX 10 and width 100 give x = 110, then 46 in column 3. A value landing
                // exactly on a boundary moves on to the next column with offset 0.
                int col2 = cell.ColumnIndex, row2 = cell.RowIndex;
                while (x >= colPx(col2)) x -= colPx(col2++);
                while (y >= rowPx(row2)) y -= rowPx(row2++);
                // The anchor runs from the target cell plus the offset to the traced end cell plus
                // its remainder, each converted by dx and dy. For example, 16 px in a 64 px xls
                // column becomes 16 * 1024 / 64 = 256, while in xlsx it becomes 16 * 9525 EMU.
                IClientAnchor anchor = wb.GetCreationHelper().CreateClientAnchor();
                anchor.Col1 = cell.ColumnIndex;
                anchor.Row1 = cell.RowIndex;
                anchor.Dx1 = dx(offsetX, anchor.Col1);
                anchor.Dy1 = dy(offsetY, anchor.Row1);
                anchor.Col2 = col2;
                anchor.Row2 = row2;
                anchor.Dx2 = dx(x, col2);
                anchor.Dy2 = dy(y, row2);
                // An existing patriarch is reused, so pictures added by earlier calls share one
                // drawing on the sheet.
                IDrawing patriarch = sheet.DrawingPatriarch ?? sheet.CreateDrawingPatriarch();
                // AddPicture stores the JPEG bytes in the workbook and returns the index that the
                // picture shape refers to.
                patriarch.CreatePicture(anchor, wb.AddPicture(data, PictureType.JPEG));
            }
        }
    }
}
