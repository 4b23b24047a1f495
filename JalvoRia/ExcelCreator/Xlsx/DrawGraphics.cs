/*
 * Defines GraphicsMode, the kind of output being drawn (Image or Pdf), and DrawGraphics, which
 * pairs a GDI+ Graphics with that mode and forwards each drawing call to Graphics with its
 * arguments unchanged.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace JalvoRia.ExcelCreator
{
    /// <summary>描画先の用途</summary>
    public enum GraphicsMode
    {
        Image,
        Pdf,
    }
}

namespace JalvoRia.ExcelCreator.Xlsx.Core
{
    /// <summary>
    /// Draw の描画先: Graphics と、その出力の用途
    /// </summary>
    public class DrawGraphics
    {
        public DrawGraphics(Graphics graphics, GraphicsMode graphicsMode)
        {
            Graphics = graphics;
            GraphicsMode = graphicsMode;
        }

        /// <summary>
        /// DrawGraphics neither creates nor disposes this Graphics, so the caller that built it
        /// keeps ownership of it.
        /// </summary>
        public Graphics Graphics { get; }
        public GraphicsMode GraphicsMode { get; }

        public void DrawPolygon(Pen pen, Point[] points) { Graphics.DrawPolygon(pen, points); }
        public void FillPolygon(Brush brush, Point[] points, FillMode fillMode) { Graphics.FillPolygon(brush, points, fillMode); }
        public void DrawLine(Pen pen, Point pt1, Point pt2) { Graphics.DrawLine(pen, pt1, pt2); }
        public void DrawLine(Pen pen, int x1, int y1, int x2, int y2) { Graphics.DrawLine(pen, x1, y1, x2, y2); }
        public void DrawRectangle(Pen pen, int x, int y, int width, int height) { Graphics.DrawRectangle(pen, x, y, width, height); }
        public void FillRectangle(Brush brush, float x, float y, float width, float height) { Graphics.FillRectangle(brush, x, y, width, height); }
        /// <summary>
        /// SetClip and ResetClip make the same Graphics.SetClip call, so restoring a clip depends
        /// wholly on the caller passing back a Region it saved earlier.
        /// </summary>
        public void SetClip(Region region, CombineMode combineMode) { Graphics.SetClip(region, combineMode); }
        // 退避しておいたクリップ領域に戻す
        public void ResetClip(Region region, CombineMode combineMode) { Graphics.SetClip(region, combineMode); }
    }
}
