/*
 * Paginates and renders sheets. MakeItem cuts each SheetViewData into column and row bands that
 * fit the printable area at the sheet's scale, and adds one PageData per band pair to a list
 * shared with the caller. SavePdf and SaveImage then render each page to a bitmap at dpiX x dpiY
 * through PageImage and DrawPage. SavePdf puts each bitmap as a full-page image into a PDFsharp
 * document; SaveImage hands each bitmap out through an event. Document must be set before
 * rendering, since fonts, yen replacement, image type, document info and security all come from
 * it. Each page draws fills, then borders, text, sheet pictures and finally CanvasImages.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;
using JalvoRia.ExcelCreator.Xlsx;
using JalvoRia.ExcelCreator.Xlsx.Core;
using NPOI.SS.UserModel;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Security;
using BorderStyle = NPOI.SS.UserModel.BorderStyle;
using LineStyle = JalvoRia.ExcelCreator.Shared.LineStyle;

namespace JalvoRia.ExcelCreator
{
    //ページの描画クラス: シートをページに割り付け、ページを SetDpi の解像度の画像に描いて PDF か画像にする
    public class View
    {
        /// <summary>
        /// The default is 96 dpi until SetDpi is called. These values fix both the bitmap size and
        /// the conversion from points to pixels.
        /// </summary>
        private int dpiX = 96, dpiY = 96;
        private List<PageData> pageData = new List<PageData>();

        public Document Document { get; set; }
        public List<CanvasImage> CanvasImages { get; set; }
        //PDF が一度でも書かれたか
        public bool IsPdfSaved { get; private set; }

        //PDF に 1 ページ入れるたび (Stop = true で中止: PDF は書かない)
        public event EventHandler<PDFPageSavedEventArgs> PDFPageSaved;
        //ページ画像を 1 枚作るたび (Stop = true で中止)
        public event EventHandler<ImagePageSavedEventArgs> ImagePageSaved;

        /// <summary>
        /// Must be called before rendering to take effect. For example, a 595 pt wide page at 144
        /// dpi becomes 595 * 144 / 72 = 1190 px.
        /// </summary>
        public void SetDpi(int x, int y)
        {
            dpiX = x;
            dpiY = y;
        }

        //シートをページに割り付けて pageData に足す (上から下へ、次に右へ)
        public void MakeItem(SheetViewData viewData, int index, ref List<PageData> pageData)
        {
            // Pages are appended to the caller's list and the same list becomes pageData, so
            // calling this once per sheet collects the pages of every sheet for SavePdf and
            // SaveImage.
            if (pageData == null) pageData = new List<PageData>();
            this.pageData = pageData;
            // Sheet lengths are in points at 100 percent, so the printable size is divided by the
            // scale. For example, 595 pt paper with 54 pt margins leaves 487 pt, which holds 974
            // pt of sheet at scale 50.
            float scale = viewData.Scale / 100f;
            List<int[]> cols = Split(viewData.ColumnWidths, viewData.FirstColumn, viewData.LastColumn,
                (viewData.PaperWidth - viewData.MarginLeft - viewData.MarginRight) / scale);
            List<int[]> rows = Split(viewData.RowHeights, viewData.FirstRow, viewData.LastRow,
                (viewData.PaperHeight - viewData.MarginTop - viewData.MarginBottom) / scale);
            // Each column band gives one page per row band, so a sheet produces cols.Count x
            // rows.Count pages.
            foreach (int[] c in cols)
            {
                foreach (int[] r in rows)
                {
                    pageData.Add(new PageData { Sheet = viewData, SheetIndex = index, FirstColumn = c[0], LastColumn = c[1], FirstRow = r[0], LastRow = r[1] });
                }
            }
        }

        //first..last を、長さの和が limit に収まる組に分ける (1 組に少なくとも 1 つ)
        private static List<int[]> Split(float[] sizes, int first, int last, float limit)
        {
            // Greedy split. With sizes 30, 40, 50, 20 and a limit of 80, the result is [0,1] (70)
            // and [2,3] (70). Because of the i > start guard, an element larger than the limit
            // still gets a part of its own. When first > last the loop never runs and the single
            // part [first, last] is returned.
            List<int[]> parts = new List<int[]>();
            int start = first;
            float sum = 0;
            for (int i = first; i <= last; i++)
            {
                if (sum + sizes[i] > limit && i > start)
                {
                    parts.Add(new[] { start, i - 1 });
                    start = i;
                    sum = 0;
                }
                sum += sizes[i];
            }
            parts.Add(new[] { start, last });
            return parts;
        }

        public void SavePdf(Stream stream, int sheetCount)
        {
            // Only pages of sheets whose index is below sheetCount are written.
            List<PageData> pages = pageData.FindAll(p => p.SheetIndex < sheetCount);
            PdfDocument pdf = new PdfDocument();
            // SetText skips a null or empty value, so missing info entries are simply not set.
            SetText(pdf, "/Title", Document.PdfTitle);
            SetText(pdf, "/Author", Document.PdfAuthor);
            SetText(pdf, "/Subject", Document.PdfSubject);
            SetText(pdf, "/Creator", Document.PdfApplication);
            //PDFsharp は自分の名前を作成ソフトウェア名にし、指定の名前は "(Original: …)" として後に付ける
            if (!string.IsNullOrEmpty(Document.PdfProducer)) pdf.Info.Elements.SetString("/Producer", Document.PdfProducer);
            for (int i = 0; i < pages.Count; i++)
            {
                PdfPage page = pdf.AddPage();
                // The PDF page takes the sheet's paper size in points, whatever the dpi of the
                // bitmap.
                page.Width = XUnit.FromPoint(pages[i].Sheet.PaperWidth);
                page.Height = XUnit.FromPoint(pages[i].Sheet.PaperHeight);
                using (XGraphics gfx = XGraphics.FromPdfPage(page))
                using (XImage image = XImage.FromStream(PageImage(pages[i], GraphicsMode.Pdf)))
                {
                    // The whole page is one raster image stretched over the page, so text in the
                    // PDF comes only as pixels.
                    gfx.DrawImage(image, 0, 0, page.Width, page.Height);
                }
                PDFPageSavedEventArgs e = new PDFPageSavedEventArgs(i + 1, pages.Count);
                // The handler gets the 1-based page number and the total. Setting Stop returns
                // before saving, so nothing is written to the stream.
                PDFPageSaved?.Invoke(this, e);
                if (e.Stop) return;
            }
            // Encryption is applied only when a type other than NoneEncryption is chosen and at
            // least one password is non-empty.
            if (Document.PdfEncryptionType != PdfEncryptionType.NoneEncryption &&
                (!string.IsNullOrEmpty(Document.PdfUserPassword) || !string.IsNullOrEmpty(Document.PdfOwnerPassword)))
            {
                PdfSecuritySettings security = pdf.SecuritySettings;
                // Any type other than RC4_40 gets the 128-bit level.
                security.DocumentSecurityLevel = Document.PdfEncryptionType == PdfEncryptionType.RC4_40
                    ? PdfDocumentSecurityLevel.Encrypted40Bit : PdfDocumentSecurityLevel.Encrypted128Bit;
                security.UserPassword = Document.PdfUserPassword;
                security.OwnerPassword = Document.PdfOwnerPassword;
                // Each PdfPermit flag drives related permissions together: Print covers normal and
                // full-quality printing, and Modify covers both modifying and assembling.
                security.PermitPrint = security.PermitFullQualityPrint = (Document.PdfPermit & PdfPermit.Print) != 0;
                security.PermitModifyDocument = security.PermitAssembleDocument = (Document.PdfPermit & PdfPermit.Modify) != 0;
                security.PermitExtractContent = (Document.PdfPermit & PdfPermit.Copy) != 0;
                security.PermitAnnotations = (Document.PdfPermit & PdfPermit.Annotations) != 0;
            }
            // The false argument leaves the caller's stream open after saving.
            pdf.Save(stream, false);
            stream.Flush();
            IsPdfSaved = true;
        }

        //文書情報の文字列は UTF-16 (BOM 付き) のバイト列で入れる: PDFsharp 1.50 の Unicode 文字列は暗号化すると BOM が暗号化されずに残り、読めなくなる
        private static void SetText(PdfDocument pdf, string key, string value)
        {
            if (string.IsNullOrEmpty(value)) return;
            // The BOM is followed by the big-endian UTF-16 bytes, and each byte becomes one char
            // so the PdfString carries those raw bytes. For example, "A" becomes FE FF 00 41.
            byte[] bytes = Encoding.BigEndianUnicode.GetPreamble().Concat(Encoding.BigEndianUnicode.GetBytes(value)).ToArray();
            pdf.Info.Elements[key] = new PdfString(new string(bytes.Select(b => (char)b).ToArray()));
        }

        public void SaveImage(int sheetCount)
        {
            // Each Image is built on its MemoryStream and is not disposed here. An Image from
            // FromStream needs its stream, so the event handler owns both.
            List<PageData> pages = pageData.FindAll(p => p.SheetIndex < sheetCount);
            for (int i = 0; i < pages.Count; i++)
            {
                ImagePageSavedEventArgs e = new ImagePageSavedEventArgs(i + 1, pages.Count, Image.FromStream(PageImage(pages[i], GraphicsMode.Image)));
                ImagePageSaved?.Invoke(this, e);
                if (e.Stop) return;
            }
        }

        //ページの画像を PdfImageType の形式 (Jpeg か Png) にしたもの
        private Stream PageImage(PageData page, GraphicsMode mode)
        {
            SheetViewData sheet = page.Sheet;
            // The bitmap is the paper size in points x dpi / 72, for example 595 x 842 pt at 96
            // dpi gives 793 x 1122 px.
            using (Bitmap bitmap = new Bitmap((int)(sheet.PaperWidth * dpiX / 72), (int)(sheet.PaperHeight * dpiY / 72), PixelFormat.Format24bppRgb))
            {
                bitmap.SetResolution(dpiX, dpiY);
                using (Graphics g = Graphics.FromImage(bitmap))
                {
                    // A white background is painted first, because areas without fill are
                    // otherwise left undrawn.
                    g.Clear(Color.White);
                    DrawPage(g, new Draw(new DrawGraphics(g, mode), dpiX, dpiY), page);
                }
                MemoryStream stream = new MemoryStream();
                bitmap.Save(stream, Document.PdfImageType == ImageType.Png ? ImageFormat.Png : ImageFormat.Jpeg);
                // The position is rewound so that XImage.FromStream or Image.FromStream reads from
                // the start.
                stream.Position = 0;
                return stream;
            }
        }

        private void DrawPage(Graphics g, Draw draw, PageData page)
        {
            SheetViewData sheet = page.Sheet;
            float[] colX = SheetViewData.Starts(sheet.ColumnWidths), rowY = SheetViewData.Starts(sheet.RowHeights);
            //ポイント (シート上の位置) からピクセルへ
            float fx = dpiX / 72f * sheet.Scale / 100, fy = dpiY / 72f * sheet.Scale / 100;
            float ox = sheet.MarginLeft * dpiX / 72 - colX[page.FirstColumn] * fx, oy = sheet.MarginTop * dpiY / 72 - rowY[page.FirstRow] * fy;
            // The rectangle spans columns c to c + cs and rows r to r + rs, end excluded,
            // truncated to whole pixels; c + cs must not pass the end of colX.
            Func<int, int, int, int, Rectangle> cellRect = (c, r, cs, rs) => Rectangle.FromLTRB(
                (int)(ox + colX[c] * fx), (int)(oy + rowY[r] * fy), (int)(ox + colX[c + cs] * fx), (int)(oy + rowY[r + rs] * fy));
            //ページの範囲の外へは描かない (端の罫線の太さだけ広げる)
            g.SetClip(Rectangle.Inflate(cellRect(page.FirstColumn, page.FirstRow, page.LastColumn - page.FirstColumn + 1, page.LastRow - page.FirstRow + 1), dpiX / 24, dpiY / 24));
            // Only cells inside the page's range are drawn. A merge whose top-left cell lies on an
            // earlier page shows neither fill nor text here.
            List<CellViewData> cells = sheet.Cells.FindAll(c => c.Row >= page.FirstRow && c.Row <= page.LastRow && c.Column >= page.FirstColumn && c.Column <= page.LastColumn);

            //結合セルは左上のセルが全体を塗り、文字を書く
            Func<CellViewData, Rectangle> areaRect = cell => cell.Merged.IsEmpty ? cellRect(cell.Column, cell.Row, 1, 1)
                : cellRect(cell.Column, cell.Row, Math.Min(cell.Merged.Width, sheet.LastColumn - cell.Column + 1), Math.Min(cell.Merged.Height, sheet.LastRow - cell.Row + 1));
            foreach (CellViewData cell in cells)
            {
                // Unfilled cells and the non-top-left cells of a merge are skipped, since the
                // top-left cell paints the whole merged area.
                if (cell.FillColor.IsEmpty || !cell.Merged.IsEmpty && cell.Merged.Location != new Point(cell.Column, cell.Row)) continue;
                Rectangle rc = areaRect(cell);
                Point[] pt = { new Point(rc.Left, rc.Top), new Point(rc.Right, rc.Top), new Point(rc.Right, rc.Bottom), new Point(rc.Left, rc.Bottom) };
                draw.PolygonEx(pt, pt.Length, 0, cell.FillColor, cell.FillColor);
            }
            //罫線は結合セルの内側には引かない
            foreach (CellViewData cell in cells)
            {
                // Each cell draws only the sides that lie on the outer edge of its merge, where
                // Bottom and Right are exclusive. For example, in a merge (1, 1, 2, 2) the cell at
                // row 2, column 2 draws its bottom and right sides.
                Rectangle rc = cellRect(cell.Column, cell.Row, 1, 1), m = cell.Merged.IsEmpty ? new Rectangle(cell.Column, cell.Row, 1, 1) : cell.Merged;
                if (cell.Row == m.Top) DrawBorder(draw, cell.Borders[0], cell.BorderColors[0], new Point(rc.Left, rc.Top), new Point(rc.Right, rc.Top));
                if (cell.Row == m.Bottom - 1) DrawBorder(draw, cell.Borders[1], cell.BorderColors[1], new Point(rc.Left, rc.Bottom), new Point(rc.Right, rc.Bottom));
                if (cell.Column == m.Left) DrawBorder(draw, cell.Borders[2], cell.BorderColors[2], new Point(rc.Left, rc.Top), new Point(rc.Left, rc.Bottom));
                if (cell.Column == m.Right - 1) DrawBorder(draw, cell.Borders[3], cell.BorderColors[3], new Point(rc.Right, rc.Top), new Point(rc.Right, rc.Bottom));
            }
            foreach (CellViewData cell in cells)
            {
                // Empty text is skipped, which includes the non-top-left cells of merges, whose
                // Text was set to "".
                if (string.IsNullOrEmpty(cell.Text)) continue;
                Rectangle rc = areaRect(cell);
                // 1.5 pt of padding, scaled, is taken off the left and right so that text does not
                // touch the borders.
                rc.Inflate(-(int)(1.5f * fx), 0);
                string text = Document.PdfIsReplaceYenSign ? cell.Text.Replace('\\', '¥') : cell.Text;
                // Font size is converted to pixels with the same factor as the cells, with a
                // minimum of 1 px.
                using (Font font = new Font(cell.FontName, Math.Max(cell.FontSize * fy, 1), cell.FontStyle, GraphicsUnit.Pixel))
                using (SolidBrush brush = new SolidBrush(cell.FontColor))
                using (StringFormat format = new StringFormat())
                {
                    // CenterSelection is drawn as Center. General aligns numbers right and
                    // everything else left. Other kinds such as Fill or Justify fall back to left.
                    format.Alignment = cell.Alignment == HorizontalAlignment.Center || cell.Alignment == HorizontalAlignment.CenterSelection ? StringAlignment.Center
                        : cell.Alignment == HorizontalAlignment.Right || cell.Alignment == HorizontalAlignment.General && cell.IsNumber ? StringAlignment.Far : StringAlignment.Near;
                    // Every vertical alignment other than Top and Center is drawn at the bottom.
                    format.LineAlignment = cell.VerticalAlignment == VerticalAlignment.Top ? StringAlignment.Near
                        : cell.VerticalAlignment == VerticalAlignment.Center ? StringAlignment.Center : StringAlignment.Far;
                    // Without wrapping, text may run past its cell rectangle and is held back only
                    // by the page clip.
                    if (!cell.WrapText) format.FormatFlags = StringFormatFlags.NoWrap | StringFormatFlags.NoClip;
                    g.DrawString(text, font, brush, rc, format);
                }
            }
            foreach (PictureViewData picture in sheet.Pictures)
            {
                // Sheet pictures use the same offset and scale as the cells, so they stay aligned
                // with the grid under the page clip.
                DrawImage(g, picture.Data, ox + picture.Bounds.X * fx, oy + picture.Bounds.Y * fy, picture.Bounds.Width * fx, picture.Bounds.Height * fy);
            }
            //追加の画像: x, y, width, height はシート左上からのピクセル (96 dpi)、大きさ 0 は画像のまま
            g.SetClip(new RectangleF(sheet.MarginLeft * dpiX / 72, sheet.MarginTop * dpiY / 72,
                (sheet.PaperWidth - sheet.MarginLeft - sheet.MarginRight) * dpiX / 72, (sheet.PaperHeight - sheet.MarginTop - sheet.MarginBottom) * dpiY / 72));
            // Only images for this page's sheet are drawn. x, y, width and height are 96-dpi
            // pixels, turned into points by x0.75, so x = 100 becomes 75 pt before scaling.
            foreach (CanvasImage canvas in CanvasImages ?? new List<CanvasImage>())
            {
                if (canvas.sheetNo != page.SheetIndex) continue;
                DrawImage(g, canvas.imageBinary, ox + canvas.x * 0.75f * fx, oy + canvas.y * 0.75f * fy, canvas.width * 0.75f * fx, canvas.height * 0.75f * fy);
            }
        }

        private static void DrawImage(Graphics g, byte[] data, float x, float y, float width, float height)
        {
            using (Image image = Image.FromStream(new MemoryStream(data)))
            {
                // A width or height of 0 or less uses the image's own size, converted from its
                // resolution to the target's. For example, 300 px at 300 dpi drawn on a 96 dpi
                // target is 96 px.
                g.DrawImage(image, x, y, width > 0 ? width : image.Width * g.DpiX / image.HorizontalResolution, height > 0 ? height : image.Height * g.DpiY / image.VerticalResolution);
            }
        }

        //罫線の種類を線の太さ (EMU) と LineStyle にして Draw.PolylineEx で引く
        private static void DrawBorder(Draw draw, BorderStyle border, Color color, Point p1, Point p2)
        {
            // Weights are in EMU at 12700 per point, so 9525 is 0.75 pt, 19050 is 1.5 pt and 28575
            // is 2.25 pt. Border kinds without a case, such as Thin, stay solid at 0.75 pt.
            int weight = 9525;//0.75pt
            LineStyle style = LineStyle.Solid;
            switch (border)
            {
                case BorderStyle.None: return;
                case BorderStyle.Hair: style = LineStyle.BroadDash; break;
                case BorderStyle.Dotted: style = LineStyle.Double; break;
                case BorderStyle.Dashed: style = LineStyle.Dash; break;
                case BorderStyle.DashDot: style = LineStyle.DashDot; break;
                case BorderStyle.DashDotDot: style = LineStyle.LongDashDotDot; break;
                case BorderStyle.Medium: weight = 19050; break;
                case BorderStyle.MediumDashed: weight = 19050; style = LineStyle.Dash; break;
                case BorderStyle.MediumDashDot: weight = 19050; style = LineStyle.DashDot; break;
                case BorderStyle.MediumDashDotDot: weight = 19050; style = LineStyle.LongDashDotDot; break;
                case BorderStyle.SlantedDashDot: weight = 19050; style = LineStyle.LongDashDot; break;
                case BorderStyle.Thick: weight = 28575; break;
                case BorderStyle.Double: weight = 28575; style = LineStyle.Inset3; break;
            }
            // The LineStyle value is passed as a uint style together with the weight, the line
            // colour and white.
            draw.PolylineEx(new[] { p1, p2 }, 2, weight, (uint)style, color, Color.White, null);
        }
    }
}
