/*
 * Converts EMU lengths to device pixels using the stored resolution and zoom ratio, and provides
 * the geometry and fill helpers that drawing subclasses share. MakePolyPoint offsets a polyline by
 * placing each vertex at the miter point of the two shifted edges beside it. Draw inherits this
 * state and these helpers.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using JalvoRia.ExcelCreator.Xlsx.Base;
using JalvoRia.ExcelCreator.Xlsx.Core;

namespace JalvoRia.ExcelCreator.Xlsx.Base
{
    /// <summary>
    /// 描画クラスの基底: 描画先、解像度、倍率と図形の計算
    /// </summary>
    public abstract class DrawBase
    {
        protected const double dblPai = Math.PI;

        protected DrawGraphics graphics;
        protected int dpiX;
        protected int dpiY;
        /// <summary>
        /// ConvertValue scales by the ratio zoom / pageZoom, so equal values leave lengths
        /// unchanged.
        /// </summary>
        protected int zoom = 100;       // 表示倍率 (%)
        protected int pageZoom = 100;   // ページの倍率 (%)
        protected bool noDraw;          // true: 模様・グラデーションを描かない

        protected DrawBase(DrawGraphics graphics, int dpiX, int dpiY)
        {
            this.graphics = graphics;
            this.dpiX = dpiX;
            this.dpiY = dpiY;
        }

        /// <summary>長さ (EMU、914400 = 1 インチ) を解像度と倍率でデバイスのピクセル数にする</summary>
        protected int ConvertValue(uint value)
        {
            // Only dpiX is used, so vertical lengths scale by the horizontal resolution as well.
            // Adding 0.5 before truncating rounds to the nearest pixel. For example, 914400 at 96
            // dpi and 100/100 zoom gives 96.
            return (int)(value * (double)dpiX * zoom / pageZoom / 914400 + 0.5);
        }

        /// <summary>pt[i] から pt[i + 1] への向き (ラジアン)</summary>
        protected double GetRadian(Point[] pt, int i)
        {
            // The caller must ensure i + 1 is a valid index. Atan2 returns a value in -π..π,
            // measured with Y growing downward.
            return Math.Atan2(pt[i + 1].Y - pt[i].Y, pt[i + 1].X - pt[i].X);
        }

        /// <summary>
        /// 折れ線 pt (count 点) を offset ピクセル横へずらした折れ線。side が true なら進行方向から +90° の側
        /// (GetRadian + dblPai / 2 の側)。角は両辺のずれた線の交点 (留め継ぎ)。長さ 0 の辺と、折り返す角の点は
        /// 除かれ、count は返す点数になる。最後の引数は呼び出し側がいつも false で、読まない。
        /// </summary>
        protected Point[] MakePolyPoint(Point[] pt, ref int count, bool side, int offset, bool reserved)
        {
            List<Point> src = new List<Point>();
            for (int i = 0; i < count; i++)
            {
                // Consecutive duplicate points are dropped so that every edge has a nonzero
                // length, which Normal needs because it divides by that length.
                if (src.Count == 0 || src[src.Count - 1] != pt[i]) src.Add(pt[i]);
            }
            List<Point> result = new List<Point>();
            double d = side ? offset : -offset;
            // With fewer than two distinct points, no points are produced and count becomes 0.
            for (int i = 0; src.Count > 1 && i < src.Count; i++)
            {
                // 前の辺と次の辺の単位法線 (端点では同じ辺)
                PointF a = Normal(src[Math.Max(i - 1, 0)], src[Math.Max(i - 1, 0) + 1]);
                // At either end, a and b are the same edge, so dot is 1 and the point is shifted
                // straight along that edge's normal by d.
                PointF b = Normal(src[Math.Min(i, src.Count - 2)], src[Math.Min(i, src.Count - 2) + 1]);
                double dot = a.X * b.X + a.Y * b.Y;
                // A dot near -1 means the path turns back on itself and the miter denominator
                // nears zero, so that vertex is skipped. For (0,0),(10,0),(10,10) with d = 5, the
                // corner gets a = (0,1), b = (-1,0), dot = 0, giving (5,5).
                if (1 + dot < 1e-6) continue;
                // (a + b) / (1 + a・b) は両方の法線への射影が 1 になる
                result.Add(new Point(src[i].X + (int)Math.Round(d * (a.X + b.X) / (1 + dot)),
                                     src[i].Y + (int)Math.Round(d * (a.Y + b.Y) / (1 + dot))));
            }
            count = result.Count;
            return result.ToArray();
        }

        private static PointF Normal(Point p1, Point p2)
        {
            double len = Math.Sqrt((double)(p2.X - p1.X) * (p2.X - p1.X) + (double)(p2.Y - p1.Y) * (p2.Y - p1.Y));
            // The direction (dx, dy) is rotated to (-dy, dx) and divided by its length, which
            // yields a unit normal.
            return new PointF((float)(-(p2.Y - p1.Y) / len), (float)((p2.X - p1.X) / len));
        }

        /// <summary>(x, y) を中心に半径 r の塗りつぶした円。r が 0 なら 1 ピクセル</summary>
        protected void Circle(int x, int y, int r, Color color)
        {
            using (SolidBrush brush = new SolidBrush(color))
            {
                if (r == 0)
                    graphics.FillRectangle(brush, x, y, 1, 1);
                else
                    graphics.Graphics.FillEllipse(brush, x - r, y - r, r * 2, r * 2);
            }
        }

        /// <summary>
        /// 多角形 pt を上の foreColor から下の backColor へのグラデーションで塗る。
        /// rc は PolygonEx の外接矩形で、Width / Height に右端・下端の座標が入っている。
        /// </summary>
        protected void DrawGradation(Rectangle rc, Point[] pt, uint style, Color foreColor, Color backColor)
        {
            // One is added to the right and bottom edges so the brush rectangle also covers the
            // last row and column.
            Rectangle rect = Rectangle.FromLTRB(rc.X, rc.Y, rc.Width + 1, rc.Height + 1);
            using (LinearGradientBrush brush = new LinearGradientBrush(rect, foreColor, backColor, LinearGradientMode.Vertical))
            {
                // Winding mode fills regions where the polygon overlaps itself.
                graphics.FillPolygon(brush, pt, FillMode.Winding);
            }
        }
    }
}

namespace JalvoRia.ExcelCreator.Xlsx
{
    public partial class Draw : DrawBase
    {
        /// <summary>graphics へ dpiX × dpiY の解像度で描く</summary>
        public Draw(DrawGraphics graphics, int dpiX, int dpiY) : base(graphics, dpiX, dpiY)
        {
        }
    }
}
