/*
 * Draws onto a 200 × 100 white bitmap through Draw in Image mode, then samples pixels to check
 * dash patterns, compound lines and polygon fills. Line draws a two-point horizontal line from x =
 * 10 to 190, with its weight given in EMU.
 */
using System;
using System.Drawing;
using JalvoRia.ExcelCreator;
using JalvoRia.ExcelCreator.Shared;
using JalvoRia.ExcelCreator.Xlsx;
using JalvoRia.ExcelCreator.Xlsx.Core;
using Xunit;

namespace JalvoRia.Tests
{
    public class DrawTests
    {
        private readonly Bitmap bitmap = new Bitmap(200, 100);
        private readonly Draw draw;

        // At 96 dpi 9525 EMU is one pixel.
        public DrawTests()
        {
            Graphics g = Graphics.FromImage(bitmap);
            g.Clear(Color.White);
            draw = new Draw(new DrawGraphics(g, GraphicsMode.Image), 96, 96);
        }

        /// <summary>
        /// A brightness threshold of 0.5, rather than an exact colour, tolerates antialiased edges.
        /// </summary>
        private bool Dark(int x, int y) { return bitmap.GetPixel(x, y).GetBrightness() < 0.5; }

        private void Line(int y, int weight, LineStyle style)
        {
            draw.PolylineEx(new[] { new Point(10, y), new Point(190, y) }, 2, weight, (uint)style, Color.Black, Color.White, null);
        }

        [Fact]
        public void DashPatternsAndCompoundLines()
        {
            Line(10, 5 * 9525, LineStyle.Solid);
            Line(30, 5 * 9525, LineStyle.Dash);         // 20 px dash, 15 px gap
            Line(60, 15 * 9525, LineStyle.Inset3);      // two 5 px lines, 5 px off the centre

            // A 5 px line centred on y = 10 covers y = 12, and x stays 2 px inside each end.
            for (int x = 12; x < 188; x++) Assert.True(Dark(x, 10) && Dark(x, 12), "solid at " + x);
            // Dashes start at x = 10: dark from 10 to 30, a gap from 30 to 45, then dark from 45
            // to 65. So x = 20 and 55 are dark and 38 is not.
            Assert.True(Dark(20, 30));
            Assert.False(Dark(38, 30));
            Assert.True(Dark(55, 30));
            // Two 5 px strokes centred 5 px either side of y = 60 darken y = 55 and 65 and leave
            // the middle light.
            Assert.True(Dark(100, 55));
            Assert.True(Dark(100, 65));
            Assert.False(Dark(100, 60));
        }

        [Fact]
        public void PolygonFillsSolidGradationHatchAndPattern()
        {
            Func<int, Point[]> box = x => new[] { new Point(x, 10), new Point(x + 40, 10), new Point(x + 40, 90), new Point(x, 90) };
            // Only the fill code differs between boxes. The checks read a flat red fill, a shading
            // from dark at the top to light at the bottom, a hatch that darkens 10 to 30 of 39
            // pixels along y = 50, and a fill showing the blue back colour.
            draw.PolygonEx(box(0), 4, 0, Color.Red, Color.Blue);
            draw.PolygonEx(box(50), 4, 4, Color.Black, Color.White);
            draw.PolygonEx(box(100), 4, 5, Color.Black, Color.White);
            draw.PolygonEx(box(150), 4, 1 << 8, Color.Black, Color.Blue);

            Assert.Equal(Color.Red.ToArgb(), bitmap.GetPixel(20, 50).ToArgb());
            Assert.True(bitmap.GetPixel(70, 12).GetBrightness() < 0.1 && bitmap.GetPixel(70, 88).GetBrightness() > 0.9);
            int hatch = 0;
            for (int x = 101; x < 140; x++) hatch += Dark(x, 50) ? 1 : 0;
            Assert.InRange(hatch, 10, 30);
            // The boxes are 40 px wide with 10 px gaps, so x = 145 lies between two boxes and
            // stays unpainted.
            Assert.False(Dark(145, 50));
            // The pattern bitmaps are blank placeholders: the fill shows the back colour.
            Assert.Equal(Color.Blue.ToArgb(), bitmap.GetPixel(170, 50).ToArgb());
        }
    }
}
