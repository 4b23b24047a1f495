/*
 * Converts a workbook into a drawing-ready model, one SheetViewData per sheet. For each sheet it
 * collects column widths and row heights in points, the range to output (used range, optionally
 * cut by the print area and LimitCellPosition), paper size, margins and scale. It also gathers
 * each cell's formatted text, font, alignment, borders and fill, and the picture bounds.
 * SetViewData(fileName) opens the file as ExcelFileType says and keeps it open in book until Close
 * or Dispose. SetViewData(IWorkbook) reads a workbook the caller owns. Both rebuild ViewData and
 * return the sheet count, or 0 on failure. The Pdf* properties, ApplyFormula and LimitCellPosition
 * are set from outside; View and ReadSheet read them.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.HSSF.Util;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.XSSF.UserModel;
using BorderStyle = NPOI.SS.UserModel.BorderStyle;
using FontStyle = System.Drawing.FontStyle;

namespace JalvoRia.ExcelCreator
{
    //ブックを読み込み、シートごとの表示データ (ViewData) にするクラス
    public class Document : IDisposable
    {
        //Stream変換のテンポラリーを置くフォルダ (空ならシステムの一時フォルダ)
        public static string TemporaryPath { get; set; }

        private readonly string name;
        private readonly StreamMode streamMode;
        private IWorkbook book;//SetViewData(fileName) が開いたブック

        public Document(string name, StreamMode streamMode)
        {
            this.name = name;
            this.streamMode = streamMode;
        }

        public ExcelFileType ExcelFileType { get; set; }
        public List<SheetViewData> ViewData { get; } = new List<SheetViewData>();

        //PdfCreator から渡される設定 (View が読む)
        public bool DoubleMode { get; set; }
        public string PdfTitle { get; set; }
        public string PdfAuthor { get; set; }
        public string PdfSubject { get; set; }
        public string PdfApplication { get; set; }
        public string PdfProducer { get; set; }
        public ImageType PdfImageType { get; set; }
        public string[] PdfEmbedFonts { get; set; }
        public int PdfQuality { get; set; }
        public int PdfPatternQuality { get; set; }
        public string PdfOwnerPassword { get; set; }
        public string PdfUserPassword { get; set; }
        public PdfEncryptionType PdfEncryptionType { get; set; }
        public PdfPermit PdfPermit { get; set; }
        public string[][] PdfEUDCFiles { get; set; }
        public bool PdfIsReplaceYenSign { get; set; }
        public bool PdfIsRegacyFontStyle { get; set; }
        public bool PdfApplyPrintArea { get; set; }
        public bool ApplyFormula { get; set; }
        /// <summary>
        /// X limits the last column and Y the last row; a negative value leaves that axis
        /// unlimited. The default Point (0, 0) therefore keeps only column 0 and row 0.
        /// </summary>
        public Point LimitCellPosition { get; set; }

        //ファイルを ExcelFileType の形式で開いて読み込む。戻り値はシート数 (開けなければ 0)
        public int SetViewData(string fileName)
        {
            // Any failure to open or parse the file returns 0 before ViewData is touched, so the
            // previous contents stay.
            try
            {
                using (FileStream stream = new FileStream(fileName, FileMode.Open, FileAccess.Read))
                {
                    // The format comes from ExcelFileType, not from the file's extension. A
                    // mismatch fails while parsing and lands in the catch.
                    book = ExcelFileType == ExcelFileType.xls ? (IWorkbook)new HSSFWorkbook(stream) : new XSSFWorkbook(stream);
                }
            }
            catch (Exception)
            {
                return 0;
            }
            return SetViewData(book);
        }

        //読み込み済みのブックを読み込む。戻り値はシート数 (読めなければ 0)
        public int SetViewData(IWorkbook book)
        {
            // ViewData is cleared first so that repeated calls replace the sheets instead of
            // adding to them.
            ViewData.Clear();
            try
            {
                for (int i = 0; i < book.NumberOfSheets; i++)
                {
                    ViewData.Add(ReadSheet(book, i));
                }
            }
            catch (Exception)
            {
                // One failing sheet empties the whole list, so the caller sees 0 rather than a
                // partial set of sheets.
                ViewData.Clear();
            }
            return ViewData.Count;
        }

        public void Close()
        {
            if (book != null)
            {
                book.Close();
                book = null;
            }
        }

        public void Dispose()
        {
            Close();
        }

        /// <summary>
        /// Builds one sheet in a fixed order. It first finds the used extent (cell rows, merges,
        /// pictures) so that the size arrays cover every index used later. It then narrows the
        /// output range, reads the page setup, converts the cells inside the range, and finally
        /// places the pictures using the finished size arrays.
        /// </summary>
        private SheetViewData ReadSheet(IWorkbook book, int index)
        {
            ISheet sheet = book.GetSheetAt(index);
            SheetViewData data = new SheetViewData { Name = sheet.SheetName };

            //使われている範囲 (セル、結合セル、画像)
            int lastRow = sheet.PhysicalNumberOfRows > 0 ? sheet.LastRowNum : 0, lastCol = 0;
            // LastCellNum is one past the last cell index, hence the -1. An empty row gives a
            // negative value that Max ignores, and a sheet with no rows keeps lastRow at 0.
            foreach (IRow row in EnumRows(sheet, 0, lastRow))
            {
                lastCol = Math.Max(lastCol, row.LastCellNum - 1);
            }
            //結合セル: 各セルから属する結合範囲へ
            Dictionary<long, Rectangle> merged = new Dictionary<long, Rectangle>();
            // Every cell of a merged region maps to the same Rectangle (X first column, Y first
            // row, Width columns, Height rows). The key packs the row above the column, so row 3,
            // column 5 becomes 3 << 16 | 5 = 196613. For example, B2:C3 gives (1, 1, 2, 2) for its
            // four cells.
            for (int i = 0; i < sheet.NumMergedRegions; i++)
            {
                CellRangeAddress m = sheet.GetMergedRegion(i);
                lastRow = Math.Max(lastRow, m.LastRow);
                lastCol = Math.Max(lastCol, m.LastColumn);
                for (int r = m.FirstRow; r <= m.LastRow; r++)
                    for (int c = m.FirstColumn; c <= m.LastColumn; c++)
                        merged[(long)r << 16 | (uint)c] = new Rectangle(m.FirstColumn, m.FirstRow, m.LastColumn - m.FirstColumn + 1, m.LastRow - m.FirstRow + 1);
            }
            // A picture's bottom-right anchor cell can lie beyond the cells and merges, so it also
            // extends the range.
            List<IPicture> pictures = GetPictures(sheet);
            foreach (IPicture picture in pictures)
            {
                lastRow = Math.Max(lastRow, picture.ClientAnchor.Row2);
                lastCol = Math.Max(lastCol, picture.ClientAnchor.Col2);
            }
            // GetColumnWidth is in 1/256 of a character, taken as 7 px, and a pixel is 0.75 pt.
            // For example, 2560 gives 10 characters, 70 px, 52.5 pt. Hidden columns get width 0.
            data.ColumnWidths = new float[lastCol + 1];
            for (int c = 0; c <= lastCol; c++)
            {
                data.ColumnWidths[c] = sheet.IsColumnHidden(c) ? 0 : sheet.GetColumnWidth(c) / 256f * 7 * 0.75f;
            }
            data.RowHeights = new float[lastRow + 1];
            for (int r = 0; r <= lastRow; r++)
            {
                IRow row = sheet.GetRow(r);
                // A row that does not exist uses the sheet's default height in points, and a
                // hidden row gets 0.
                data.RowHeights[r] = row == null ? sheet.DefaultRowHeightInPoints : row.ZeroHeight ? 0 : row.HeightInPoints;
            }

            //出力する範囲: 印刷範囲 (ApplyPrintArea のとき)、LimitCellPosition までに限る
            data.LastRow = lastRow;
            data.LastColumn = lastCol;
            // The print area is only consulted when PdfApplyPrintArea is on; otherwise the range
            // is the used range found above.
            string printArea = PdfApplyPrintArea ? book.GetPrintArea(index) : null;
            if (!string.IsNullOrEmpty(printArea))
            {
                // The sheet prefix is cut off before parsing, so "Sheet1!$A$1:$F$40" becomes
                // "$A$1:$F$40". The last row and column are held within the used range, while the
                // first row and column come straight from the area.
                CellRangeAddress area = CellRangeAddress.ValueOf(printArea.Split(',')[0].Substring(printArea.LastIndexOf('!') + 1));
                data.FirstRow = area.FirstRow;
                data.FirstColumn = area.FirstColumn;
                data.LastRow = Math.Min(area.LastRow, lastRow);
                data.LastColumn = Math.Min(area.LastColumn, lastCol);
            }
            // LimitCellPosition is applied after the print area, so it can only narrow the range
            // further.
            if (LimitCellPosition.X >= 0) data.LastColumn = Math.Min(data.LastColumn, LimitCellPosition.X);
            if (LimitCellPosition.Y >= 0) data.LastRow = Math.Min(data.LastRow, LimitCellPosition.Y);

            //用紙 (ポイント)、余白、倍率
            IPrintSetup setup = sheet.PrintSetup;
            // Paper codes 1, 8, 12 and 13 have their own sizes in points, and any other code falls
            // back to 595 x 842. Landscape swaps width and height.
            SizeF paper = setup.PaperSize == 1 ? new SizeF(612, 792) : setup.PaperSize == 8 ? new SizeF(842, 1191)
                : setup.PaperSize == 12 ? new SizeF(729, 1032) : setup.PaperSize == 13 ? new SizeF(516, 729) : new SizeF(595, 842);
            data.PaperWidth = setup.Landscape ? paper.Height : paper.Width;
            data.PaperHeight = setup.Landscape ? paper.Width : paper.Height;
            // NPOI gives margins in inches, and x72 turns them into points, so 0.75 in becomes 54
            // pt.
            data.MarginLeft = (float)sheet.GetMargin(MarginType.LeftMargin) * 72;
            data.MarginRight = (float)sheet.GetMargin(MarginType.RightMargin) * 72;
            data.MarginTop = (float)sheet.GetMargin(MarginType.TopMargin) * 72;
            data.MarginBottom = (float)sheet.GetMargin(MarginType.BottomMargin) * 72;
            // A scale of 0 or less is treated as 100 percent.
            data.Scale = setup.Scale > 0 ? setup.Scale : 100;

            //セル: 表示される文字列、書式、罫線、塗りつぶし
            DataFormatter formatter = new DataFormatter();
            // One evaluator serves every cell of the sheet, so formula results are computed when
            // the text is formatted.
            IFormulaEvaluator evaluator = book.GetCreationHelper().CreateFormulaEvaluator();
            // Only rows and columns inside the output range become CellViewData; cells outside it
            // are never drawn.
            foreach (IRow row in EnumRows(sheet, data.FirstRow, data.LastRow))
            {
                foreach (ICell cell in row.Cells)
                {
                    if (cell.ColumnIndex < data.FirstColumn || cell.ColumnIndex > data.LastColumn) continue;
                    // A cell outside any merge gets the default, empty Rectangle.
                    merged.TryGetValue((long)cell.RowIndex << 16 | (uint)cell.ColumnIndex, out Rectangle m);
                    ICellStyle style = cell.CellStyle;
                    IFont font = style.GetFont(book);
                    // Inside a merge only the top-left cell keeps its text, so View writes it once
                    // across the whole merged area. IsNumber lets View right-align numbers that
                    // have General alignment.
                    CellViewData v = new CellViewData
                    {
                        Row = cell.RowIndex,
                        Column = cell.ColumnIndex,
                        Merged = m,
                        Text = !m.IsEmpty && (m.X != cell.ColumnIndex || m.Y != cell.RowIndex) ? "" : GetText(cell, formatter, evaluator),
                        FontName = font.FontName,
                        FontSize = (float)font.FontHeightInPoints,
                        FontStyle = (font.IsBold ? FontStyle.Bold : 0) | (font.IsItalic ? FontStyle.Italic : 0),
                        FontColor = IndexedColor(font.Color, Color.Black),
                        Alignment = style.Alignment,
                        VerticalAlignment = style.VerticalAlignment,
                        WrapText = style.WrapText,
                        IsNumber = cell.CellType == CellType.Numeric || cell.CellType == CellType.Formula && cell.CachedFormulaResultType == CellType.Numeric,
                        Borders = new[] { style.BorderTop, style.BorderBottom, style.BorderLeft, style.BorderRight },
                        BorderColors = new[] { IndexedColor(style.TopBorderColor, Color.Black), IndexedColor(style.BottomBorderColor, Color.Black),
                                               IndexedColor(style.LeftBorderColor, Color.Black), IndexedColor(style.RightBorderColor, Color.Black) },
                    };
                    // The RGB bytes of the fill colour are preferred, and their last three bytes
                    // are read so that both 3- and 4-byte arrays work. Without them the palette
                    // index is used. Color.Empty means View paints no fill.
                    if (style.FillPattern != FillPattern.NoFill)
                    {
                        byte[] rgb = style.FillForegroundColorColor == null ? null : style.FillForegroundColorColor.RGB;
                        v.FillColor = rgb != null ? Color.FromArgb(rgb[rgb.Length - 3], rgb[rgb.Length - 2], rgb[rgb.Length - 1])
                                                  : IndexedColor(style.FillForegroundColor, Color.Empty);
                    }
                    data.Cells.Add(v);
                }
            }

            //画像: シート左上からの位置と大きさ (ポイント)
            float[] colX = SheetViewData.Starts(data.ColumnWidths), rowY = SheetViewData.Starts(data.RowHeights);
            // For xls, Dx and Dy are fractions of the anchor cell (1/1024 of its width, 1/256 of
            // its height). For xlsx they are EMU, 12700 per point. For example, xlsx Dx1 = 152400
            // is 12 pt, and xls Dx1 = 256 in a 48 pt column is also 12 pt.
            foreach (IPicture picture in pictures)
            {
                IClientAnchor a = picture.ClientAnchor;
                bool xls = a is HSSFClientAnchor;
                float x1 = colX[a.Col1] + (xls ? data.ColumnWidths[a.Col1] * a.Dx1 / 1024 : a.Dx1 / 12700f);
                float y1 = rowY[a.Row1] + (xls ? data.RowHeights[a.Row1] * a.Dy1 / 256 : a.Dy1 / 12700f);
                float x2 = colX[a.Col2] + (xls ? data.ColumnWidths[a.Col2] * a.Dx2 / 1024 : a.Dx2 / 12700f);
                float y2 = rowY[a.Row2] + (xls ? data.RowHeights[a.Row2] * a.Dy2 / 256 : a.Dy2 / 12700f);
                data.Pictures.Add(new PictureViewData { Data = picture.PictureData.Data, Bounds = RectangleF.FromLTRB(x1, y1, x2, y2) });
            }
            return data;
        }

        /// <summary>
        /// Rows that were never created are skipped, so callers only see real rows.
        /// </summary>
        private static IEnumerable<IRow> EnumRows(ISheet sheet, int firstRow, int lastRow)
        {
            for (int r = firstRow; r <= lastRow; r++)
            {
                IRow row = sheet.GetRow(r);
                if (row != null) yield return row;
            }
        }

        private static List<IPicture> GetPictures(ISheet sheet)
        {
            List<IPicture> pictures = new List<IPicture>();
            // HSSF pictures are read from the patriarch's children and XSSF pictures from the
            // drawing's shapes. A sheet with no drawing yields an empty list.
            IEnumerable shapes = sheet is HSSFSheet ? (IEnumerable)((HSSFPatriarch)((HSSFSheet)sheet).DrawingPatriarch)?.Children
                                                    : ((XSSFSheet)sheet).GetDrawingPatriarch()?.GetShapes();
            foreach (object shape in shapes ?? new object[0])
            {
                if (shape is IPicture) pictures.Add((IPicture)shape);
            }
            return pictures;
        }

        //表示される文字列 (数式は計算した値、書式を当てる)。￥置換は View が行う
        private static string GetText(ICell cell, DataFormatter formatter, IFormulaEvaluator evaluator)
        {
            // With the evaluator, formulas show their computed value under the cell's number
            // format. If formatting throws, the cell's own ToString text is used instead.
            try
            {
                return formatter.FormatCellValue(cell, evaluator);
            }
            catch (Exception)
            {
                return cell.ToString();
            }
        }

        //色番号 (Excel の既定のパレット) の色。自動・不明は def
        private static Color IndexedColor(short index, Color def)
        {
            // The lookup uses the standard HSSF colour palette; the Automatic index returns def,
            // as black for text and borders or Color.Empty for fills.
            HSSFColor color = HSSFColor.GetIndexHash()[(int)index] as HSSFColor;
            if (color == null || index == HSSFColor.Automatic.Index) return def;
            byte[] rgb = color.RGB;
            return Color.FromArgb(rgb[0], rgb[1], rgb[2]);
        }
    }

    //シート 1 枚の表示データ (長さはポイント)
    public class SheetViewData
    {
        public string Name;
        public int FirstRow, FirstColumn, LastRow, LastColumn;//出力する範囲
        public float[] ColumnWidths, RowHeights;//列 0.. と行 0.. の幅、高さ
        public float PaperWidth, PaperHeight;
        public float MarginLeft, MarginTop, MarginRight, MarginBottom;
        public int Scale;//印刷の倍率 (%)
        public List<CellViewData> Cells = new List<CellViewData>();
        public List<PictureViewData> Pictures = new List<PictureViewData>();

        //各要素の始まりの位置 (0 からの累計、要素数 + 1 個)
        public static float[] Starts(float[] sizes)
        {
            float[] starts = new float[sizes.Length + 1];
            for (int i = 0; i < sizes.Length; i++) starts[i + 1] = starts[i] + sizes[i];
            return starts;
        }
    }

    public class CellViewData
    {
        public int Row, Column;
        public Rectangle Merged;//属する結合セル (X, Y が左上の列、行、Width, Height が列数、行数)。結合していなければ Empty
        public string Text;
        public string FontName;
        public float FontSize;
        public FontStyle FontStyle;
        public Color FontColor;
        public HorizontalAlignment Alignment;
        public VerticalAlignment VerticalAlignment;
        public bool WrapText, IsNumber;
        /// <summary>
        /// A fill left at Color.Empty is skipped when View paints fills.
        /// </summary>
        public Color FillColor = Color.Empty;
        public BorderStyle[] Borders;//上、下、左、右
        public Color[] BorderColors;
    }

    /// <summary>
    /// Data holds the picture bytes as stored in the workbook; Bounds is in points from the sheet's
    /// top-left corner.
    /// </summary>
    public class PictureViewData
    {
        public byte[] Data;
        public RectangleF Bounds;
    }
}
