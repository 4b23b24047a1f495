/*
 * Draws a polygon on the shared graphics surface and fills it according to bit fields packed into
 * style. PolygonEx copies the first cnt points and outlines them. It then fills the shape in one
 * of four ways: solidly, with a tiled bitmap brush, through DrawGradation, or with hatch lines
 * clipped to the polygon. CreatePattern, CreateBrush and CreateBitmap build the tiled brush from a
 * resource image. The class fields noDraw, dpiX, dpiY, zoom and pageZoom decide whether fills are
 * painted and at what scale pattern tiles are drawn.
 */
using System;
using System.Drawing;
using JalvoRia.ExcelCreator.Xlsx.Properties;

namespace JalvoRia.ExcelCreator.Xlsx
{
	/// <summary>
	/// 図形クラスです。
	/// </summary>
	public partial class Draw
	{
		/// <summary>
		/// 多角形を描画します。
		/// </summary>
		public void PolygonEx(Point[] pt, int cnt, uint style, Color foreColor, Color backColor)
		{
			int i;
			// Only the first cnt points are used, so pt must hold at least cnt entries.
			Point[] ptLine = new Point[cnt];
			for (i = 0; i < cnt; i++)
			{
				ptLine[i] = pt[i];
			}
			SolidBrush brush;
			
			// The solid path is taken when bits 0-2 and bits 8-13 are both zero. The texture field
			// in bits 14-18 is not checked here, so a texture only takes effect when bits 0-2 are
			// nonzero. This path paints even when noDraw is set.
			if ((style & 0x00000007) == 0 && (style & 0x00003F00) >> 8 == 0)
			{
				brush = new SolidBrush(foreColor);
				graphics.DrawPolygon(new Pen(brush), ptLine);
				graphics.FillPolygon(brush, ptLine, System.Drawing.Drawing2D.FillMode.Winding);
				return;
			}
			graphics.DrawPolygon(new Pen(foreColor), ptLine);
			// Until the hatch branch converts them, Width and Height hold the largest X and Y
			// rather than sizes. X and Y start at Int32.MaxValue so the first point replaces them.
			// Example: points (10,20), (50,20) and (30,60) give X=10, Y=20, Width=50, Height=60.
			Rectangle rc = new Rectangle(Int32.MaxValue, Int32.MaxValue, 0, 0);
			for (i = 0; i < cnt; i++)
			{
				if (rc.X > ptLine[i].X) rc.X = ptLine[i].X;
				if (rc.Y > ptLine[i].Y) rc.Y = ptLine[i].Y;
				if (rc.Width < ptLine[i].X) rc.Width = ptLine[i].X;
				if (rc.Height < ptLine[i].Y) rc.Height = ptLine[i].Y;
			}

			// When both the pattern field and the texture field are set, the pattern field wins.
			if ((style & 0x00003F00) >> 8 != 0 || (style & 0x0007C000) >> 14 != 0)
			{
				// Each step is integer division. With dpiX 96, zoom 100 and pageZoom 100: 9216 /
				// 100 = 92, then 92 / 75 = 1. With dpiX 600 the result is 7. The value is clamped
				// to at least 1.
				int dotSpace = ((dpiX * zoom * 96 / pageZoom) / 100 / 75);
				if (dotSpace == 0) dotSpace = 1;

				Bitmap bitmap = null;
				bool isTexture = false;
				int patternIndex;
				if ((style & 0x00003F00) >> 8 != 0)
				{
					isTexture = false;
					// Field values 1-48 select resources in a strided order: index n picks line
					// number (n % 8) * 6 + n / 8 + 1. So value 1 gives line01, value 2 gives
					// line07 and value 9 gives line02. Values 49-63 match no case, leave bitmap
					// null, and nothing is filled.
					patternIndex = (((int)style & 0x00003F00) >> 8) - 1;
					switch (patternIndex)
					{
						case 0: bitmap = Resources.line01; break;
						case 1: bitmap = Resources.line07; break;
						case 2: bitmap = Resources.line13; break;
						case 3: bitmap = Resources.line19; break;
						case 4: bitmap = Resources.line25; break;
						case 5: bitmap = Resources.line31; break;
						case 6: bitmap = Resources.line37; break;
						case 7: bitmap = Resources.line43; break;
						case 8: bitmap = Resources.line02; break;
						case 9: bitmap = Resources.line08; break;
						case 10: bitmap = Resources.line14; break;
						case 11: bitmap = Resources.line20; break;
						case 12: bitmap = Resources.line26; break;
						case 13: bitmap = Resources.line32; break;
						case 14: bitmap = Resources.line38; break;
						case 15: bitmap = Resources.line44; break;
						case 16: bitmap = Resources.line03; break;
						case 17: bitmap = Resources.line09; break;
						case 18: bitmap = Resources.line15; break;
						case 19: bitmap = Resources.line21; break;
						case 20: bitmap = Resources.line27; break;
						case 21: bitmap = Resources.line33; break;
						case 22: bitmap = Resources.line39; break;
						case 23: bitmap = Resources.line45; break;
						case 24: bitmap = Resources.line04; break;
						case 25: bitmap = Resources.line10; break;
						case 26: bitmap = Resources.line16; break;
						case 27: bitmap = Resources.line22; break;
						case 28: bitmap = Resources.line28; break;
						case 29: bitmap = Resources.line34; break;
						case 30: bitmap = Resources.line40; break;
						case 31: bitmap = Resources.line46; break;
						case 32: bitmap = Resources.line05; break;
						case 33: bitmap = Resources.line11; break;
						case 34: bitmap = Resources.line17; break;
						case 35: bitmap = Resources.line23; break;
						case 36: bitmap = Resources.line29; break;
						case 37: bitmap = Resources.line35; break;
						case 38: bitmap = Resources.line41; break;
						case 39: bitmap = Resources.line47; break;
						case 40: bitmap = Resources.line06; break;
						case 41: bitmap = Resources.line12; break;
						case 42: bitmap = Resources.line18; break;
						case 43: bitmap = Resources.line24; break;
						case 44: bitmap = Resources.line30; break;
						case 45: bitmap = Resources.line36; break;
						case 46: bitmap = Resources.line42; break;
						case 47: bitmap = Resources.line48; break;
					}
				}
				else
				{
					isTexture = true;
					// Field values 1-24 select texture01 to texture24 in order. Values 25-31 leave
					// bitmap null, so nothing is filled.
					patternIndex = (((int)style & 0x0007C000) >> 14) - 1;
					switch (patternIndex)
					{
						case 0: bitmap = Resources.texture01; break;
						case 1: bitmap = Resources.texture02; break;
						case 2: bitmap = Resources.texture03; break;
						case 3: bitmap = Resources.texture04; break;
						case 4: bitmap = Resources.texture05; break;
						case 5: bitmap = Resources.texture06; break;
						case 6: bitmap = Resources.texture07; break;
						case 7: bitmap = Resources.texture08; break;
						case 8: bitmap = Resources.texture09; break;
						case 9: bitmap = Resources.texture10; break;
						case 10: bitmap = Resources.texture11; break;
						case 11: bitmap = Resources.texture12; break;
						case 12: bitmap = Resources.texture13; break;
						case 13: bitmap = Resources.texture14; break;
						case 14: bitmap = Resources.texture15; break;
						case 15: bitmap = Resources.texture16; break;
						case 16: bitmap = Resources.texture17; break;
						case 17: bitmap = Resources.texture18; break;
						case 18: bitmap = Resources.texture19; break;
						case 19: bitmap = Resources.texture20; break;
						case 20: bitmap = Resources.texture21; break;
						case 21: bitmap = Resources.texture22; break;
						case 22: bitmap = Resources.texture23; break;
						case 23: bitmap = Resources.texture24; break;
					}
				}

				if (!noDraw && bitmap != null)
				{
					// The using block disposes the brush right after the fill.
					using (TextureBrush patternBrush = CreatePattern(bitmap, dotSpace, foreColor, backColor, isTexture))
						graphics.FillPolygon(patternBrush, ptLine, System.Drawing.Drawing2D.FillMode.Winding);
				}
			}
			else if ((style & 0x00000007) == 4)
			{
				// rc is passed while Width and Height still hold the right and bottom edges.
				if (!noDraw)
					DrawGradation(rc, ptLine, style, foreColor, backColor);
			}
			else if ((style & 0x00000007) == 5)
			{
				if (noDraw)
				{
					// In noDraw mode only a white outline of the bounding box is drawn, and the
					// edges are turned into sizes inline.
					graphics.DrawRectangle(new Pen(Color.White), rc.X, rc.Y, rc.Width - rc.X, rc.Height - rc.Y);
					return;
				}
				System.Drawing.Drawing2D.GraphicsPath path = new System.Drawing.Drawing2D.GraphicsPath();
				path.AddPolygon(ptLine);
				// The polygon region is intersected with the current clip so the hatch stays
				// inside both. The saved clip is restored after the loop.
				Region regionOld = graphics.Graphics.Clip;
				Region regionPolygon = new Region(path);
				regionPolygon.Intersect(regionOld);
				graphics.SetClip(regionPolygon, System.Drawing.Drawing2D.CombineMode.Replace);
				// This turns the right and bottom edges into sizes; X from 10 to 50 gives a width
				// of 40.
				rc.Width -= rc.X;
				rc.Height -= rc.Y;
				Pen hatchPen = new Pen(foreColor);
				// Line starts step 2 pixels along the top edge out to twice the larger side, and
				// the clip trims whatever falls outside the polygon.
				for (i = 0; i < Math.Max(rc.Width, rc.Height) * 2; i+= 2)
				{
					graphics.DrawLine(hatchPen, rc.X + i, rc.Y, rc.X + 1, rc.Y + i - 1);
				}
				graphics.ResetClip(regionOld, System.Drawing.Drawing2D.CombineMode.Replace);
				hatchPen.Dispose();
				path.Dispose();
				regionPolygon.Dispose();
				regionOld.Dispose();
			}
		}

		/// <summary>
		/// For textures, when the surface DPI equals dpiX, the tile is enlarged by dpi/96 plus 8
		/// pixels; a 16x16 tile at 192 becomes 40x40. Nearest-neighbour interpolation keeps pixel
		/// edges hard. Otherwise the resource itself becomes the brush. Line patterns go through
		/// CreateBrush, with the zoom forced to 1 in Pdf mode.
		/// </summary>
		private TextureBrush CreatePattern(Bitmap bitmap, int patternZoom, Color foreColor, Color backColor, bool isTexture)
		{
			if (isTexture)
			{
				if (graphics.Graphics.DpiX == dpiX)
				{
					int width = bitmap.Size.Width * dpiX / 96 + 8;
					int height = bitmap.Size.Height * dpiY / 96 + 8;
					Bitmap newBitmap = new Bitmap(width, height);
					Graphics g = Graphics.FromImage(newBitmap);
					g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor;
					g.DrawImage(bitmap, 0, 0, width, height);
					g.Dispose();
					// TextureBrush keeps its own copy of the image.
					TextureBrush textureBrush = new TextureBrush(newBitmap);
					newBitmap.Dispose();
					return textureBrush;
				}
				return new TextureBrush(bitmap);
			}
			if (graphics.GraphicsMode == GraphicsMode.Pdf) patternZoom = 1;
			return CreateBrush(bitmap, patternZoom, foreColor, backColor);
		}

		private TextureBrush CreateBrush(Bitmap bitmap, int brushZoom, Color foreColor, Color backColor)
		{
			// The bitmap is sized from the surface's own DPI, not from the dpiX and dpiY fields.
			Bitmap patternBitmap = CreateBitmap(bitmap, brushZoom, foreColor, backColor, graphics.Graphics.DpiX, graphics.Graphics.DpiY);
			TextureBrush brush = new TextureBrush(patternBitmap);
			patternBitmap.Dispose();
			return brush;
		}

		private Bitmap CreateBitmap(Bitmap bitmap, int brushZoom, System.Drawing.Color foreColor, System.Drawing.Color backColor, float dpiX, float dpiY)
		{
			int colorCnt = 0;
			switch (bitmap.PixelFormat)
			{
				case System.Drawing.Imaging.PixelFormat.Format1bppIndexed: colorCnt = 2; break;
				case System.Drawing.Imaging.PixelFormat.Format8bppIndexed: colorCnt = 256; break;
				case System.Drawing.Imaging.PixelFormat.Format24bppRgb: colorCnt = 16777216; break;
			}

			System.Drawing.Imaging.ColorPalette palette;
			if (colorCnt == 2)
			{
				// Bitmap.Palette returns a copy, so the edited palette has to be assigned back.
				// Entry 0 becomes foreColor and entry 1 becomes backColor. Bitmaps in other
				// formats keep their own colors.
				palette = bitmap.Palette;
				palette.Entries[0] = foreColor;
				palette.Entries[1] = backColor;
				bitmap.Palette = palette;
			}

			// 元データビットマップ作成
			float tileHeight = bitmap.Size.Height;
			float tileWidth = bitmap.Size.Width;

			float ax = dpiX;
			float ay = dpiY;

			Bitmap bmp = new Bitmap(bitmap);
			// The tile is first repeated in a 4 by 4 grid, so the crop below can take a whole tile
			// away from the image border.
			Bitmap bmpTiled = new Bitmap((int)(tileWidth * 4), (int)(tileHeight * 4));
			Graphics grTiled = Graphics.FromImage(bmpTiled);
			TextureBrush tileBrush = new TextureBrush(bmp);
			grTiled.FillRectangle(tileBrush, 0, 0, (int)(tileWidth * 4 * ax / 96), (int)(tileHeight * 4 * ay / 96));
			grTiled.Dispose();
			tileBrush.Dispose();
			bmp.Dispose();
			bmp = new Bitmap(bmpTiled, (int)(tileWidth * 4 * ax / 96), (int)(tileHeight * 4 * ay / 96));
			bmpTiled.Dispose();
			// Example: an 8x8 tile at DPI 96 with brushZoom 2 gives a 32x32 tiled image and w = h
			// = 16.
			float h = tileHeight * ax / 96 * brushZoom;
			float w = tileWidth * ay / 96 * brushZoom;

			// 作成用ビットマップ
			Bitmap bmpOut = new Bitmap((int)(w * ax / 96), (int)(h * ay / 96));
			Graphics gr = Graphics.FromImage(bmpOut);
			gr.Clear(foreColor);
			gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor;
			// The source rectangle starts 4 * dpi/96 pixels in and spans one tile.
			// Nearest-neighbour drawing repeats each pixel brushZoom times; in the example, the
			// 8x8 tile is drawn into 16x16.
			gr.DrawImage(bmp, new RectangleF(0, 0, w * ax / 96, h * ay / 96),
				new RectangleF(4 * ax / 96, 4 * ay / 96, tileWidth * ax / 96, tileHeight * ay / 96), GraphicsUnit.Pixel);
			gr.Dispose();
			bmp.Dispose();

			// The output is scaled to w by h pixels, which is the tile size times dpi/96 times
			// brushZoom.
			Bitmap result = new Bitmap(bmpOut, (int)w, (int)h);
			bmpOut.Dispose();
			return result;
		}

		/// <summary>
		/// Width and Height of rc are read as right and bottom edges and turned into sizes before
		/// filling.
		/// </summary>
		private void DrawPattern(Brush brush, RectangleF rc)
		{
			graphics.FillRectangle(brush, rc.X, rc.Y, rc.Width - rc.X, rc.Height - rc.Y);
		}
	}
}
