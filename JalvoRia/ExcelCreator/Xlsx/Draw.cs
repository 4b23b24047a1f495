/*
 * Font creation with style fallbacks, per-character offsets and angles for certain Japanese
 * characters, and drawing of styled polylines, as part of the Draw class. PolylineEx works in two
 * passes. A call with a null linepat turns the style bits into a dash pattern and one to three
 * sub-lines, then calls itself with that pattern. The call with a pattern walks each segment and
 * draws the pieces as filled quads, thin lines or dots. The zoom, pageZoom, dpiX, graphics, noDraw
 * and dblPai members come from the rest of the partial class.
 */
using System;
using JalvoRia.ExcelCreator.Shared;
using System.Drawing;
using System.Resources;
using JalvoRia.ExcelCreator.Xlsx.Properties;
using System.Drawing.Text;
using JalvoRia.ExcelCreator.Xlsx.Core;
using JalvoRia.ExcelCreator.Xlsx.Base;
using System.Drawing.Imaging;

namespace JalvoRia.ExcelCreator.Xlsx
{
    /// <summary>
    /// 描画クラス
    /// </summary>
	public partial class Draw
	{
        /// <summary>
        /// Returns null instead of throwing when the font cannot be built either with the requested
        /// style or with the style chosen by SelectFontStyle, so callers must check for null.
        /// </summary>
        private System.Drawing.Font GetFontObject(string fontName, float fontSize, FontStyle fontStyle, GraphicsUnit unit, byte gdiCharSet)
        {
            Font font = null;

            try
            {
                // Any exception from the constructor is swallowed here; a null font is what
                // triggers the second attempt below.
                font = new Font(fontName, fontSize, fontStyle, unit, gdiCharSet);
            }
            catch
            {
                ;
            }
            if (font == null)
            {
                try
                {
                    // SelectFontStyle builds a FontFamily from the same name, so an unknown family
                    // name also fails inside this try and leaves the result null.
                    System.Drawing.FontStyle fntStyle = this.SelectFontStyle(fontName, fontStyle);
                    font = new Font(fontName, fontSize, fntStyle, unit, gdiCharSet);
                }
                catch
                {
                    ;
                }
            }
            return font;
        }

        /// <summary>
        /// Same two-step fallback as the overload above, but uses the Font constructor's default
        /// unit and character set.
        /// </summary>
        private System.Drawing.Font GetFontObject(string fontName, float fontSize, FontStyle fontStyle)
        {
            Font font = null;

            try
            {
                font = new Font(fontName, fontSize, fontStyle);
            }
            catch
            {
                ;
            }
            if (font == null)
            {
                try
                {
                    System.Drawing.FontStyle fntStyle = this.SelectFontStyle(fontName, fontStyle);
                    font = new Font(fontName, fontSize, fntStyle);
                }
                catch
                {
                    ;
                }
            }
            return font;
        }

        /// <summary>
        /// Searches for a style the family supports. Each candidate is the requested style plus
        /// Bold, then plus Italic, then plus both. If none is supported and Italic was requested,
        /// Italic is removed and the search repeats once. Otherwise the loop ends and resultStyle
        /// keeps the style as passed in. For example, Regular on a family that only offers Bold
        /// returns Bold.
        /// </summary>
        private System.Drawing.FontStyle SelectFontStyle(string fontName, System.Drawing.FontStyle fontStyle)
        {
            FontStyle resultStyle = fontStyle;
            // The family is disposed only after the loop, so it is shared by every
            // IsStyleAvailable check.
            FontFamily fontFamily = new FontFamily(fontName);
            bool isBold = ((resultStyle & System.Drawing.FontStyle.Bold) == System.Drawing.FontStyle.Bold);
            bool isItalic = ((resultStyle & System.Drawing.FontStyle.Italic) == System.Drawing.FontStyle.Italic);

            while (true)
            {
                // The candidates always include Bold or Italic, so even a Regular request returns
                // a bolder or slanted style when one of these is supported first.
                if (fontFamily.IsStyleAvailable(FontStyle.Bold | fontStyle))
                {
                    resultStyle = FontStyle.Bold | fontStyle;
                    break;
                }
                else if (fontFamily.IsStyleAvailable(FontStyle.Italic | fontStyle))
                {
                    resultStyle = FontStyle.Italic | fontStyle;
                    break;
                }
                else if (fontFamily.IsStyleAvailable(FontStyle.Bold | FontStyle.Italic| fontStyle))
                {
                    resultStyle = FontStyle.Bold | FontStyle.Italic | fontStyle;
                    break;
                }
                else if (isItalic == true)
                {
                    // Only the local copy is changed, and continue re-runs the three checks with
                    // Italic removed; isItalic is cleared so this branch runs at most once.
                    fontStyle = fontStyle & ~System.Drawing.FontStyle.Italic;
                    isItalic = false;
                    continue;
                }
                else if (isBold == true)
                {
                    // This branch ends the loop, so the cleared Bold bit is not tried again and
                    // resultStyle keeps its earlier value.
                    fontStyle = fontStyle & ~FontStyle.Bold;
                    isBold = false;
                    break;
                }
                else if (isBold == false && isItalic == false)
                {
                    // Exit when neither flag is still set; with no branch taken, the method
                    // returns the style it received.
                    break;
                }
            }

            fontFamily.Dispose();
            return resultStyle;
        }

        /// <summary>
        /// Only the first character matters; str must be non-null and non-empty or the indexing
        /// throws. Any character outside the listed ones gets no offset.
        /// </summary>
        private Size GetOffset(string str, Size size)
        {
            // For the ideographic full stop and comma, the offset is two thirds of the width and
            // minus half the height; a 30x30 size gives (20, -15).
            if (str[0] == '。' || str[0] == '、')
            {
                return new Size(size.Width * 2 / 3, -size.Height / 2);
            }
            if (str[0] == 'ぁ' || str[0] == 'ぃ' || str[0] == 'ぅ' || str[0] == 'ぇ' || str[0] == 'ぉ' ||
                str[0] == 'ゃ' || str[0] == 'ゅ' || str[0] == 'ょ' || str[0] == 'っ' ||
                str[0] == 'ァ' || str[0] == 'ィ' || str[0] == 'ゥ' || str[0] == 'ェ' || str[0] == 'ォ' ||
                str[0] == 'ャ' || str[0] == 'ュ' || str[0] == 'ョ' || str[0] == 'ッ')
            {
                // Listed small kana shift by a seventh of each dimension using integer division; a
                // 14x14 size gives (2, -2), and anything below 7 gives 0.
                return new Size(size.Width / 7, -size.Height / 7);
            }
            return new Size(0, 0);
        }

        /// <summary>
        /// Returns 90 when the first character is one of the listed brackets, dash-like marks,
        /// lines or ellipses, in either full-width or half-width form, and 0 otherwise. Like
        /// GetOffset, it needs a non-empty string.
        /// </summary>
        private int GetAngle(string str)
        {
            if (str[0] == '（' || str[0] == '）' || str[0] == '｛' || str[0] == '｝' || str[0] == '「' || str[0] == '」' ||
                str[0] == '［' || str[0] == '］' || str[0] == '【' || str[0] == '】' ||
                str[0] == '〈' || str[0] == '〉' || str[0] == '《' || str[0] == '》' ||
                str[0] == '『' || str[0] == '』' || str[0] == '〔' || str[0] == '〕' ||
                str[0] == '～' || str[0] == '＝' || str[0] == '｜' ||
                str[0] == 'ー' || str[0] == '\u2015' || str[0] == '‐' || str[0] == '＿' || str[0] == '∥' || str[0] == '‥' || str[0] == '…' ||
                str[0] == '〓' ||
                str[0] == '(' || str[0] == ')' || str[0] == '{' || str[0] == '}' || str[0] == '｢' || str[0] == '｣' || str[0] == '[' || str[0] == ']' || str[0] == '<' || str[0] == '>' || str[0] == '\uFF70')
            {
                return 90;
            }
            return 0;
        }



        /// <summary>
        /// 線を引きます
        /// </summary>
        /// <param name="pt">座標の配列</param>
        /// <param name="cnt">座標数</param>
        /// <param name="weight">線の太さ(ミリメモリ単位)</param>
        /// <param name="style">線のスタイル</param>
        /// <param name="foreColor">線のカラー</param>
        /// <param name="backColor">線の背景色</param>
        /// <param name="linepat">線のスタイル指定を行う配列</param>
        public void PolylineEx(Point[] pt, int cnt, int weight, uint style, Color foreColor, Color backColor, int[] linepat)
        {
            // Only used for the width of the pattern-fill lines below, where dpiX * actualZoom /
            // 100 / 75 sets the line width.
            int actualZoom = this.zoom * 96 / this.pageZoom;

            // A null linepat marks the outer call, which builds patterns from the style bits and
            // recurses. The recursive calls always pass a non-null array, so they go to the
            // drawing loop further down instead of looping here.
            if (linepat == null)
            {
                // Low nibble 9 draws the whole polyline as Double2 with the nibble cleared. Then
                // each segment is drawn again on its own as a two-point polyline with low nibble
                // 0, which the default case below makes solid.
                if ((style & 0xf) == 9)
                {
                    style &= 0xfffffff0;
                    PolylineEx(pt, cnt, weight, style | (uint)LineStyle.Double2, foreColor, backColor, linepat);
                    for (int i = 0; i < cnt - 1; i++)
                    {
                        Point[] ptOne = new Point[2];
                        ptOne[0] = pt[i];
                        ptOne[1] = pt[i + 1];
                        PolylineEx(ptOne, 2, weight, style, foreColor, backColor, linepat);
                    }
                    return;
                }
                // Both arrays have 10 entries and the patterns use at most 6. The zero entries
                // after the last length end the pattern, which the drawing loop relies on to wrap
                // around.
                int[] tmppat = new int[10];
                int[] ppat = new int[10];
                int sz = 0;
                // Raises thin weights to the 3175 minimum, so every pattern length below is
                // derived from at least that value.
                if (weight < 3175)
                {
                    weight = 3175;
                }
                // The low nibble picks the dash pattern as alternating on and off lengths in
                // weight units. For weight 3175, Dash gives 12700 on and 9525 off.
                switch ((LineStyle)(style & 0xf))
                {
                    case LineStyle.Double:
                    case LineStyle.Double2:
                        // For Double styles the single entry is the spacing between dots. Weight
                        // 3175 gives 12700, and weight 10000 gives 20000.
                        tmppat[0] = (weight > 6350) ? weight * 2 : 12700;
                        sz = 1;
                        break;
                    case LineStyle.BroadDash:
                        tmppat[0] = weight;
                        tmppat[1] = weight;
                        sz = 2;
                        break;
                    case LineStyle.BroadDash2:
                        tmppat[0] = weight * 3;
                        tmppat[1] = weight;
                        sz = 2;
                        break;
                    case LineStyle.Dash:
                        tmppat[0] = weight * 4;
                        tmppat[1] = weight * 3;
                        sz = 2;
                        break;
                    case LineStyle.DashDot:
                        tmppat[0] = weight * 4;
                        tmppat[1] = weight * 3;
                        tmppat[2] = weight;
                        tmppat[3] = weight * 3;
                        sz = 4;
                        break;
                    case LineStyle.LongtDash:
                        tmppat[0] = weight * 8;
                        tmppat[1] = weight * 3;
                        sz = 2;
                        break;
                    case LineStyle.LongDashDot:
                        tmppat[0] = weight * 8;
                        tmppat[1] = weight * 3;
                        tmppat[2] = weight;
                        tmppat[3] = weight * 3;
                        sz = 4;
                        break;
                    case LineStyle.LongDashDotDot:
                        tmppat[0] = weight * 8;
                        tmppat[1] = weight * 3;
                        tmppat[2] = weight;
                        tmppat[3] = weight * 3;
                        tmppat[4] = weight;
                        tmppat[5] = weight * 3;
                        sz = 6;
                        break;
                    default:
                        // -1 means a solid line; the drawing loop turns it into a step so large
                        // that a segment is never split.
                        tmppat[0] = -1;
                        sz = 1;
                        break;
                }

                // Bits 4 to 7 choose a compound line made of parallel sub-lines. Each sub-line
                // uses a copy of the pattern scaled by the same factor as its width, so the dashes
                // stay in proportion.
                switch ((LineStyle)(style & 0xf0))
                {
                    case LineStyle.Inset3:
                        {
                            // 外枠線
                            Array.Copy(tmppat, ppat, sz);
                            // Scaling stops at the first 0, at -1 or after sz entries, so a solid
                            // pattern keeps its -1. The pattern is copied again before each
                            // sub-line so the divisions do not add up.
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] /= 3;
                            }
                            int count1 = cnt;
                            // Two sub-lines, each a third of the weight, are offset by a third of
                            // the weight on opposite sides (true here, false below). With weight
                            // 9000, each is 3000 wide at offset 3000, so together they span the
                            // full 9000.
                            Point[] pt1 = MakePolyPoint(pt, ref count1, true, ConvertValue((uint)weight / 3), false);
                            PolylineEx(pt1, count1, weight / 3, style, foreColor, backColor, ppat);

                            // 内枠線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] /= 3;
                            }
                            int count2 = cnt;
                            Point[] pt2 = MakePolyPoint(pt, ref count2, false, ConvertValue((uint)weight / 3), false);
                            PolylineEx(pt2, count2, weight / 3, style, foreColor, backColor, ppat);
                        }
                        break;
                    case LineStyle.Shadow:
                        {
                            // 外枠線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] / 5;
                            }
                            int count1 = cnt;
                            // The outer sub-line is a fifth of the weight at offset 2w/5 on the
                            // false side. The inner one is 3w/5 at offset w/5 on the true side.
                            // With weight 10000, that is 2000 at 4000 and 6000 at 2000.
                            Point[] pt1 = MakePolyPoint(pt, ref count1, false, ConvertValue((uint)(weight * 2) / 5), false);
                            PolylineEx(pt1, count1, weight / 5, style, foreColor, backColor, ppat);

                            // 内枠線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] * 3 / 5;
                            }
                            int count2 = cnt;
                            Point[] pt2 = MakePolyPoint(pt, ref count2, true, ConvertValue((uint)weight / 5), false);
                            PolylineEx(pt2, count2, weight * 3 / 5, style, foreColor, backColor, ppat);

                        }
                        break;
                    case LineStyle.Shadow2:
                        {
                            // 外枠線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] / 5;
                            }
                            int count1 = cnt;
                            // Same widths and offsets as Shadow, with the true and false sides
                            // swapped.
                            Point[] pt1 = MakePolyPoint(pt, ref count1, true, ConvertValue((uint)(weight * 2) / 5), false);
                            PolylineEx(pt1, count1, weight / 5, style, foreColor, backColor, ppat);

                            // 内枠線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] * 3 / 5;
                            }
                            int count2 = cnt;
                            Point[] pt2 = MakePolyPoint(pt, ref count2, false, ConvertValue((uint)weight / 5), false);
                            PolylineEx(pt2, count2, weight * 3 / 5, style, foreColor, backColor, ppat);
                        }
                        break;
                    case LineStyle.Inset6:
                        {
                            // 二重線の外側線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] / 6;
                            }
                            int count = cnt;
                            // Two thin sub-lines of w/6 sit at offset 5w/12 on each side around a
                            // centre line of w/3. With weight 12000, the sides are 2000 wide at
                            // 5000, so the outer edges reach 6000 either side.
                            Point[] pt1 = MakePolyPoint(pt, ref count, false, ConvertValue((uint)(weight * 5) / 12), false);
                            PolylineEx(pt1, count, weight / 6, style, foreColor, backColor, ppat);

                            // 二重線の内側線
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] / 6;
                            }
                            count = cnt;
                            Point[] pt2 = MakePolyPoint(pt, ref count, true, ConvertValue((uint)(weight * 5) / 12), false);
                            PolylineEx(pt2, count, weight / 6, style, foreColor, backColor, ppat);

                            // 元の線(pt)
                            Array.Copy(tmppat, ppat, sz);
                            for (int i = 0; ppat[i] != 0 && ppat[i] != -1 && i < sz; i++)
                            {
                                ppat[i] = ppat[i] / 3;
                            }
                            // The centre line uses the original points unchanged, so it needs no
                            // MakePolyPoint call.
                            PolylineEx(pt, cnt, weight / 3, style, foreColor, backColor, ppat);
                        }
                        break;
                    default:
                        // Without compound bits the line is drawn once with the unscaled pattern.
                        // The style, including any fill bits, is passed on unchanged.
                        PolylineEx(pt, cnt, weight, style, foreColor, backColor, tmppat);
                        break;
                }

                // 影の描画
                if (((style >> 8) & 0x3f) != 0)
                {
                    // Bits 8 to 13 (values 1 to 48) select a pattern image, which is drawn over
                    // the current clip bounds after the line itself.
                    RectangleF rect = this.graphics.Graphics.ClipBounds;
                    // For example, dpiX 96 with zoom 100 and pageZoom 96 gives actualZoom 100 and
                    // a width of 96*100/100/75 = 1. Smaller results are raised to 1.
                    int lineWidth = dpiX * actualZoom / 100 / 75; // 模様の線幅

                    if (lineWidth == 0)
                    {
                        lineWidth = 1;
                    }

                    // When noDraw is set, the pattern fill is skipped, but the lines above have
                    // already been drawn.
                    if (!this.noDraw)
                    {
                        Bitmap image = null;
                        // The bit value minus one indexes the resources, so value 1 picks line01
                        // and 48 picks line48.
                        switch (((style >> 8) & 0x3f) - 1)
                        {
                            case 0: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line01; break;
                            case 1: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line02; break;
                            case 2: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line03; break;
                            case 3: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line04; break;
                            case 4: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line05; break;
                            case 5: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line06; break;
                            case 6: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line07; break;
                            case 7: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line08; break;
                            case 8: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line09; break;
                            case 9: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line10; break;
                            case 10: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line11; break;
                            case 11: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line12; break;
                            case 12: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line13; break;
                            case 13: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line14; break;
                            case 14: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line15; break;
                            case 15: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line16; break;
                            case 16: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line17; break;
                            case 17: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line18; break;
                            case 18: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line19; break;
                            case 19: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line20; break;
                            case 20: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line21; break;
                            case 21: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line22; break;
                            case 22: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line23; break;
                            case 23: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line24; break;
                            case 24: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line25; break;
                            case 25: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line26; break;
                            case 26: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line27; break;
                            case 27: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line28; break;
                            case 28: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line29; break;
                            case 29: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line30; break;
                            case 30: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line31; break;
                            case 31: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line32; break;
                            case 32: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line33; break;
                            case 33: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line34; break;
                            case 34: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line35; break;
                            case 35: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line36; break;
                            case 36: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line37; break;
                            case 37: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line38; break;
                            case 38: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line39; break;
                            case 39: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line40; break;
                            case 40: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line41; break;
                            case 41: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line42; break;
                            case 42: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line43; break;
                            case 43: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line44; break;
                            case 44: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line45; break;
                            case 45: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line46; break;
                            case 46: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line47; break;
                            case 47: image = global::JalvoRia.ExcelCreator.Xlsx.Properties.Resources.line48; break;
                        }
                        DrawPattern(CreatePattern(image, lineWidth, foreColor, backColor, false), rect);
                    }
                }
                // The outer call ends here; all drawing was done by the recursive calls.
                return;
            }

            // Half of dblPai, added to and subtracted from the segment angle to place points on
            // the two sides of the line.
            double rdiff = 180 * dblPai / 360;	// 交点ラウンドの角度
            bool draw = true;
            bool needLastPart = false;
            bool bRoundPlease = false;
            // Double styles place a circle at each pattern step instead of drawing dashes.
            bool bContinuousLine = ((LineStyle)(style & 0xf) == LineStyle.Double || (LineStyle)(style & 0xf) == LineStyle.Double2);

            // The width passes through ConvertValue and is at least 1. r1 and r2 are the
            // half-widths on the two sides.
            int w = ConvertValue((uint)weight);
            if (w == 0) w = 1;
            int r1 = w / 2;
            int r2 = r1;
            // lpt holds the quad for one piece: 0 and 1 at the start, 2 and 3 at the end, and 4
            // repeating 0 to close it.
            Point[] lpt = new Point[5];
            Point[] roundpt = new Point[5];

            int patIndex = 0;
            // The first step comes from linepat[0], with -1 mapped to a value larger than any
            // segment and 0 raised to 1 so the walk always advances.
            int step = ConvertValue((uint)linepat[0]);
            if (linepat[0] == -1) step = 536870911;
            if (step == 0) step = 1;
            int len;
            System.Drawing.Pen pen = new System.Drawing.Pen(foreColor);
            SolidBrush brush = new SolidBrush(foreColor);
            bool no4P = false;
            // Walks each of the cnt-1 segments. With cnt below 2 nothing is drawn, and pt may have
            // more points than cnt.
            for (int count = 0; count < cnt - 1; count++)
            {
                double radian = GetRadian(pt, count);
                int abx = Math.Abs(pt[count].X - pt[count + 1].X);
                int aby = Math.Abs(pt[count].Y - pt[count + 1].Y);

                // Length rounded to the nearest whole unit; a zero-length segment skips the inner
                // loop entirely.
                int segmentLength = (int)(Math.Sqrt(abx * abx + aby * aby) + 0.5);  // 長さ

                // j is the distance already covered along the segment. Each pass handles one piece
                // of the pattern, which is either drawn or skipped.
                for (int j = 0; j < segmentLength; )
                {
                    // A piece that would run past the segment's end is cut to the remainder. Its
                    // leftover length carries over to the start of the next segment through step
                    // -= len below.
                    bRoundPlease = ((j + step) > segmentLength);
                    len = (bRoundPlease) ? segmentLength - j : step;
                    // This works as an if: a gap (draw false) skips the body, and the body always
                    // leaves by break or by clearing draw.
                    while (draw)
                    {
                        // needLastPart means lpt[0] and lpt[1] already hold the corner join from
                        // the previous piece, so the start points are not recomputed.
                        if (needLastPart)
                        {
                            needLastPart = false;		// 連続処理
                        }
                        else
                        {
                            no4P = false;
                            int x1, y1;
                            // Start point of the piece at distance j along the segment direction,
                            // truncated to whole units.
                            x1 = (int)(Math.Cos(radian) * j) + pt[count].X;
                            y1 = (int)(Math.Sin(radian) * j) + pt[count].Y;
                            // Double styles draw one circle of radius r1 here and clear draw so
                            // the loop exits. The step logic below sets draw back to true at the
                            // next step.
                            if (bContinuousLine == true)
                            {
                                Circle(x1, y1, r1, foreColor);
                                draw = false;
                                continue;
                            }
                            // With fill bits set, or at the first point of a closed wide polyline,
                            // the start corner is built from three points: pt[cnt-2], the current
                            // point and the next point.
                            if (((style >> 8) & 0x3f) != 0 ||
                                (r1 > 1 && no4P == false &&
                                 count == 0 && pt[0].X == pt[cnt - 1].X &&
                                 j == 0 && pt[0].Y == pt[cnt - 1].Y))
                            {
                                roundpt[0] = pt[cnt - 2];
                                roundpt[1] = pt[count];
                                roundpt[2] = pt[count + 1];
                                int cnt1 = 3;
                                Point[] rpt1 = MakePolyPoint(roundpt, ref cnt1, true, r2, false);
                                // MakePolyPoint's returned count is checked. The joined corner is
                                // used only when the count stays 3, and otherwise the plain
                                // perpendicular points below are used.
                                if (cnt1 == 3)
                                {
                                    lpt[1] = rpt1[1];
                                    cnt1 = 3;
                                    rpt1 = MakePolyPoint(roundpt, ref cnt1, false, r1, false);
                                    if (cnt1 == 3)
                                    {
                                        lpt[0] = rpt1[1];
                                        no4P = true;
                                    }
                                }
                            }
                            // Without a joined corner, the start edge lies perpendicular to the
                            // segment at distances r2 and r1 on either side.
                            if (no4P == false)
                            {
                                lpt[0].X = (int)(Math.Cos(radian - rdiff) * r2) + x1;
                                lpt[0].Y = (int)(Math.Sin(radian - rdiff) * r2) + y1;
                                lpt[1].X = (int)(Math.Cos(radian + rdiff) * r1) + x1;
                                lpt[1].Y = (int)(Math.Sin(radian + rdiff) * r1) + y1;
                            }
                        }
                        // no4P now has a second meaning: set below, it tells the end-point code
                        // that the quad was already drawn with a corner join.
                        no4P = false;
                        // Only the last piece of a segment on a wide or filled line gets a mitred
                        // end joined to the next segment.
                        if ((((style >> 8) & 0x3f) != 0 || r1 > 1) && bRoundPlease == true)
                        {
                            bool hasNextSegment = false;
                            Point[] ptt = new Point[2];
                            // An inner segment joins to the next point. The last segment of a
                            // closed polyline with more than two points wraps around to pt[1],
                            // because pt[0] equals the last point.
                            if (count != cnt - 2)
                            {
                                // 影がかかってたらここで作ってる
                                roundpt[0] = pt[count];
                                roundpt[1] = pt[count + 1];
                                roundpt[2] = pt[count + 2];
                                hasNextSegment = true;
                            }
                            else if (cnt > 2 &&
                                     pt[0].X == pt[cnt - 1].X &&
                                     pt[0].Y == pt[cnt - 1].Y)
                            {
                                roundpt[0] = pt[count];
                                roundpt[1] = pt[count + 1];
                                roundpt[2] = pt[1];
                                hasNextSegment = true;
                            }

                            if (hasNextSegment == true)
                            {
                                int cnt2 = 3;
                                Point[] rpt2;

                                rpt2 = MakePolyPoint(roundpt, ref cnt2, true, r2, false);

                                if (cnt2 == 3)
                                {
                                    // The end corners come from the join point on the true side
                                    // with r2 and on the false side with r1. ptt keeps copies of
                                    // them to start the next piece.
                                    ptt[1].X = lpt[2].X = rpt2[1].X;
                                    ptt[1].Y = lpt[2].Y = rpt2[1].Y;

                                    cnt2 = 3;
                                    rpt2 = MakePolyPoint(roundpt, ref cnt2, false, r1, false);
                                    if (cnt2 == 3)
                                    {
                                        ptt[0].X = lpt[3].X = rpt2[1].X;
                                        ptt[0].Y = lpt[3].Y = rpt2[1].Y;

                                        // Closes the quad, draws its outline and fills it, so the
                                        // join is covered without a gap between segments.
                                        lpt[4].X = lpt[0].X;
                                        lpt[4].Y = lpt[0].Y;

                                        graphics.DrawPolygon(pen, lpt);
                                        graphics.FillPolygon(brush, lpt, System.Drawing.Drawing2D.FillMode.Winding);
                                        // 連続処理
                                        lpt[0].X = ptt[0].X;
                                        lpt[0].Y = ptt[0].Y;
                                        lpt[1].X = ptt[1].X;
                                        lpt[1].Y = ptt[1].Y;
                                        no4P = needLastPart = true;
                                    }
                                }
                            }
                        }
                        // The normal end is reached when no join was drawn: the last segment of an
                        // open line, a thin line, or a join where MakePolyPoint did not keep 3
                        // points.
                        if (no4P == false)
                        {
                            int x1, y1;
                            // End point of the piece at j + len, with end corners perpendicular to
                            // the segment like the start corners.
                            x1 = (int)(Math.Cos(radian) * (j + len)) + pt[count].X;
                            y1 = (int)(Math.Sin(radian) * (j + len)) + pt[count].Y;
                            lpt[3].X = (int)(Math.Cos(radian - rdiff) * r2) + x1;
                            lpt[3].Y = (int)(Math.Sin(radian - rdiff) * r2) + y1;
                            lpt[2].X = (int)(Math.Cos(radian + rdiff) * r1) + x1;
                            lpt[2].Y = (int)(Math.Sin(radian + rdiff) * r1) + y1;

                            lpt[4].X = lpt[0].X;
                            lpt[4].Y = lpt[0].Y;


                            if (((style >> 8) & 0x3f) != 0 || r1 > 1)
                            {
                                // When both ends collapse to single points, the quad would have no
                                // area. Moving two corners one unit in X keeps a visible sliver.
                                if (lpt[0].X == lpt[1].X && lpt[0].Y == lpt[1].Y &&
                                   lpt[2].X == lpt[3].X && lpt[2].Y == lpt[3].Y)
                                {
                                    lpt[1].X++;
                                    lpt[2].X++;
                                }
                                graphics.DrawPolygon(pen, lpt);
                                graphics.FillPolygon(brush, lpt, System.Drawing.Drawing2D.FillMode.Winding);
                            }
                            else  // 影がなかったら超最適化：2点描画(パターンの間隔が指定された線と長さが同じだったら超最適化)
                            {
                                // Thin lines without fill bits are drawn as a single line. When
                                // one piece covers the whole segment, the exact vertices replace
                                // the rounded trig points.
                                if (len == segmentLength)
                                {
                                    lpt[1].X = pt[count].X;
                                    lpt[1].Y = pt[count].Y;
                                    lpt[2].X = pt[count + 1].X;
                                    lpt[2].Y = pt[count + 1].Y;
                                }
                                graphics.DrawLine(pen, lpt[1], lpt[2]);
                            }
                        }
                        break;
                    }
                    // After a cut-off piece, j goes past the segment's length and ends the inner
                    // loop; the reduced step then carries into the next segment.
                    j += step;
                    if (!bRoundPlease)
                    {
                        // 4頂点作成の外側
                        if(bContinuousLine == false)
                        {
                            // Each full piece switches between drawing and skipping, except Double
                            // styles, where draw is managed through the continue and the reset
                            // below.
                            draw = !draw;
                        }

                        // A -1 entry keeps the huge step, so a solid pattern never toggles.
                        // Otherwise the index advances and wraps to 0 at the terminating zero
                        // entry.
                        if (linepat[patIndex] == -1)
                            step = 536870911;
                        else
                        {
                            patIndex++;
                            if (linepat[patIndex] == 0) patIndex = 0;
                            step = ConvertValue((uint)linepat[patIndex]);
                            // A zero converted length is raised to 1 so the walk always moves
                            // forward.
                            if (step == 0) step = 1;
                            // Double styles set draw back to true, so the next step places another
                            // circle. The dots stay one step apart, even across segment joins.
                            if (bContinuousLine == true) draw = true;
                        }
                    }
                    else step -= len;
                }
            }
            // The pen and brush are created per call and released once all segments are drawn.
            pen.Dispose();
            brush.Dispose();
        }


    }
}
