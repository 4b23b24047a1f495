/*
 * Helpers for one sheet that find cell records in the sheet's sorted record list `data` and
 * rewrite or add their format (XF) indexes. A cell's format is resolved from its own record, then
 * from the row defaults in `rowHeight` and the column defaults in `colWidth`. The resulting format
 * is combined with `xlsBookData` through `GetXfPtr` and `GetXfor`. `SetXf`, `SetXfExt` and
 * `RecordWrite` share the packed bounds `sPoint`/`ePoint` (row << 8 | column): a cell outside them
 * cannot already have a record, so no lookup is done for it. The remaining helpers convert column
 * widths, read the standard width, decode XF bytes, count header/footer sections and parse drawing
 * group data.
 */
using System;
using System.Data;
using System.Text;
using JalvoRia.XlsShared;
namespace JalvoRia.Xls
{
	internal partial class XlsSheetData : XlsDisposable
	{
		#region utility

		/// <summary>
		/// Converts a width into the stored column unit. A negative width is returned as its
		/// magnitude, unconverted, and zero stays zero. Otherwise the width is scaled by 256/100
		/// plus 255, and a font-dependent term is subtracted. Example: fontPoint 11, width 1000
		/// gives pitch 8, p 5 and adjCol 3, so the result is 2560 + 255 - 96 = 2719. fontPoint must
		/// be at least 6, so that p % 6 is a valid tmpCol index.
		/// </summary>
		internal ushort GetColVal(double fontPoint, int width)
		{
			if (width < 0)
				return (ushort)(-width);
			if (width == 0)
				return 0;
			int[] tmpCol = { 1, 0, 1, 1, 2, 3 };

			int pitch = (int)((fontPoint + 1) * 2.0 / 3);
			int p = (int)(fontPoint - 6);
			int adjCol = p / 6 * 2 + tmpCol[p % 6];

			return (ushort)((width / 100.0 * 256) + 255.0 - 256 * adjCol / pitch);
		}

		/// <summary>
		/// Returns the record bytes holding the XF index of cell (x, y) and sets index to that
		/// index's byte offset. If no record covers the cell, it returns null with index -1.
		/// Records are walked from the first node of row y, and the walk stops at the first later
		/// row. Matching does not stop at the first hit, so a later record for the same cell wins.
		/// </summary>
		internal byte[] GetXfAddr(int x, int y, ref int index)
		{
			short id = -1;
			short len = -1;
			byte[] bytes = null;
			byte[] result = null;
			index = -1;
			ushort row = 0;
			ushort col = 0;
			data.Top(0, y);
			for(XlsListNode node = data.GetNode(); node != null; node = node.nextNode)
				{
					id = node.id;
					len = node.len;
					bytes = node.data;
					row = XlsBitConverter.ToUInt16(bytes, 0);
					if (row < y)
						continue;
					else if (row > y)
						break;
					switch (id)
					{
						case (int)BIFFRECORDTYPE.BOOLERR:
						case (int)BIFFRECORDTYPE.BLANK:
						case (int)BIFFRECORDTYPE.RK:
						case (int)BIFFRECORDTYPE.LABELSST:
						case (int)BIFFRECORDTYPE.FORMULA:
						case (int)BIFFRECORDTYPE.NUMBER:
							// Single-cell records hold the row at byte 0, the column at byte 2 and
							// the XF index at byte 4.
							col = XlsBitConverter.ToUInt16(bytes, 2);
							if (row != y || col != x)
								continue;
							result = bytes;
							index = 4;
							continue;
						case (int)BIFFRECORDTYPE.MULBLANK:
							col = XlsBitConverter.ToUInt16(bytes, 2);
							// MULBLANK holds one 2-byte XF per column after a 4-byte head, plus 2
							// trailing bytes. Example: len 12 gives 3 columns, and column b+1 is
							// at offset 6.
							short colCount = (short)((len - 6) / 2);
							short b = (short)col;
							short e = (short)(colCount + b);
							if (x >= b && x < e)
							{
								short offset = (short)(x - b);
								index = (4 + (offset * 2));
								result = bytes;
							}
							continue;
						case (int)BIFFRECORDTYPE.MULRK:
							if ((row == y) && (id == (int)BIFFRECORDTYPE.MULRK))
							{
								col = XlsBitConverter.ToUInt16(bytes, 2);
								// MULRK entries are 6 bytes each: an XF index followed by a 4-byte
								// RK value. Column rkFirst+2 is therefore at offset 16.
								short reccnt = (short)((len - 6) / 6);
								short rkFirst = (short)col;
								short rkEnd = (short)(reccnt + rkFirst);
								if (x >= rkFirst && x < rkEnd)
								{
									short rkOffset = (short)(x - rkFirst);
									index = (6 * rkOffset) + 4;
									result = bytes;
								}
							}
							continue;

					}
				}
				return result;
		}
		#endregion

		#region Excel利用
		/// <summary>
		/// Resolves an inherited format, but only when xfno is 15, which the code treats as the
		/// default format; any other xfno is returned unchanged. A row record for sy with bit 7 of
		/// grbit set and its own ixfe takes precedence. After it comes the first COLINFO covering
		/// sx. A negative sx skips the column check.
		/// </summary>
		internal int GetXfno(int xfno, int sx, int sy)
		{
			short id = -1;
			short len = -1;
			byte[] bytes = null;
			ROW row = new ROW();
			rowHeight.Top((uint)sy);
			while (rowHeight.SortedRead(ref id, ref len, ref bytes, 1) == 0)
			{
				row.SetBytes(bytes, 0);
				if (row.rw > sy)
					break;
				else if (row.rw == sy)
				{
					if (((row.grbit >> 7) & 0x01) == 0x01)
					{
						if (xfno == 15)
						{
							if (row.ixfe != 15)
								return row.ixfe;
						}
					}
				}
			}
			if (sx < 0) return xfno;
			COLINFO col = new COLINFO();
			colWidth.Top();
			while (colWidth.SortedRead(ref id, ref len, ref bytes, 1) == 0)
			{
				col.SetBytes(bytes, 0);
				if (col.colFirst <= sx && col.colLast >= sx)
				{
					if (xfno == 15)
					{
						if (col.ixfe != 15)
							return col.ixfe;
					}
				}
			}
			return xfno;
		}

		/// <summary>
		/// Scans the current sheet's records for STANDARDWIDTH and returns its value. If EOF is
		/// reached first, the book's default width is returned. An INDEX record makes the scan
		/// restart at the 32-bit position found at byte 12 of that record.
		/// </summary>
		internal int GetStandWidth()
		{
			short id = -1;
			short len = -1;
			short colWidth;
			int no = xlsBookData.GetStartPos(xlsBookData.currentSheetNo);
			colWidth = (short)xlsBookData.defaultColWidth;
			do
			{
				xlsBookData.baseXlsStorage.Seek(no);

				while (xlsBookData.baseXlsStorage.ReadRecord(ref id, ref len) == 0)
				{
					if (id == (int)BIFFRECORDTYPE.EOF)
						return colWidth;
					else if (id == (int)BIFFRECORDTYPE.INDEX)
					{
						no = XlsBitConverter.ToInt32(xlsBookData.baseXlsStorage.buffer, 12);
						break;
					}
					else if (id == (int)BIFFRECORDTYPE.STANDARDWIDTH)
					{
						colWidth = XlsBitConverter.ToInt16(xlsBookData.baseXlsStorage.buffer, 0);
						return colWidth;
					}
				}
			} while (true);
		}
		/// <summary>
		/// Adds to the three counters the number of characters in the &amp;L, &amp;C and &amp;R
		/// sections of a header/footer string. Each marker counts as two characters, because the
		/// letter after '&amp;' is counted by the else branch. Example: "&amp;LAb" adds 4 to left.
		/// Characters before any marker are counted nowhere.
		/// </summary>
		private void GetCharPos(string s, ref int left, ref int center, ref int right)
		{
			bool bl = false, bc = false, br = false;
			int n = s.Length;
			char[] c = s.ToCharArray();
			for (int i = 0; i < n; i++)
			{
				if (c[i] == '&' && i + 1 < n && c[i + 1] == 'L')
				{
					bl = true;
					bc = false;
					br = false;
					left = left + 1;
				}
				else if (c[i] == '&' && i + 1 < n && c[i + 1] == 'C')
				{
					bl = false;
					bc = true;
					br = false;
					center = center + 1;
				}
				else if (c[i] == '&' && i + 1 < n && c[i + 1] == 'R')
				{
					bl = false;
					bc = false;
					br = true;
					right = right + 1;
				}
				else
				{
					if (bl) left = left + 1;
					if (bc) center = center + 1;
					if (br) right = right + 1;
				}
			}
		}

		/// <summary>
		/// A width of 0 stores grbit 3 and clears the GCW bit of every column sx..ex. Any other
		/// width stores the converted width with grbit 2 and sets those bits. The bitmap is touched
		/// only when GCW.cb is positive. colInfo.Update is then called, and the result is always 0.
		/// </summary>
		private int SetColWidth(int sx, int ex, int width, COLINFO colInfo)
		{
			if (width == 0)
			{
				colInfo.grbit = 3;
				if (GCW.cb > 0)
				{
					for (int i = sx; i <= ex; i++)
						BitClear(ref GCW.grbitGCW, i);
				}
			}
			else
			{
				colInfo.coldx = GetColVal(xlsBookData.defaultFontPoint, width);
				colInfo.grbit = 2;
				if (GCW.cb > 0)
				{
					for (int i = sx; i <= ex; i++)
						BitSet(ref GCW.grbitGCW, i);
				}
			}
			colInfo.Update();
			return 0;
		}

		/// <summary>
		/// 指定した座標が有効な値かどうかチェックする
		/// </summary>
		private int CheckPoint(int sx, int sy)
		{
			if (sx >= 256) return (int)XlsErr.W_EXTSIZE;
			if (sy >= 0x10000) return (int)XlsErr.W_EXTSIZE;
			// A single negative coordinate is accepted; only both negative together are rejected.
			if ((sx < 0) && (sy < 0)) return (int)XlsErr.W_EXTSIZE;
			return 0;
		}
		/// <summary>
		/// 指定した１つの位置に対して書式設定を行う
		/// </summary>
		private int SetXf(int sx, int sy, CELLATTR cell, bool isOr)
		{
			int ret;
			ret = CheckPoint(sx, sy);
			if (ret != (int)XlsErr.F_NOERROR) return ret;
			int index;
			int inRange = 1;
			// Packs the cell as row << 8 | column, so that packed order follows row-major order.
			// Example: row 2, column 3 gives 515.
			int sp = sy << 8 | sx;
			// Widening either bound means the cell lies outside every earlier write, so the record
			// lookup is skipped.
			if (sp < sPoint.value) { sPoint.value = sp; inRange = 0; }
			if (sp > ePoint.value) { ePoint.value = sp; inRange = 0; }

			index = -1;
			byte[] b = null;
			if (inRange != 0)
			{
				b = GetXfAddr(sx, sy, ref index);
			}
			if (index >= 0)
			{ // 書式情報が存在する場合はここ
				CELLATTR oldCell;
				int newXfNo;
				// With isOr set and no attribute reset, the new attributes are merged into the
				// cell's existing XF. Otherwise they are applied over XF 15.
				if (isOr && attrReset == 0)
				{
					oldCell = xlsBookData.GetXfPtr(XlsBitConverter.ToInt16(b, index));
					newXfNo = xlsBookData.GetXfor(ref oldCell, ref cell, isOr);
					if (newXfNo < 0) return newXfNo;
				}
				else
				{ // セル情報を丸ごと変更する場合はここ
					oldCell = xlsBookData.GetXfPtr(0xF);
					newXfNo = xlsBookData.GetXfor(ref oldCell, ref cell, false);
				}
				if (b != null)
				{
					// Writes the new XF index straight into the record found, so the list needs no
					// new node.
					Array.Copy(BitConverter.GetBytes((short)newXfNo), 0, b, index, 2);
				}
				return (int)XlsErr.F_NOERROR;
			}
			else
			{ // 書式情報が存在しない場合はここ
				// For a cell without a record, row or column formatting is inherited first. If
				// nothing is inherited, the attributes replace the format instead of merging.
				int itemIndex = GetXfno(15, sx, sy);
				if (itemIndex == 0xF) isOr = false;
				CELLATTR xfAttr = xlsBookData.GetXfPtr(itemIndex);
				int newXfNo = xlsBookData.GetXfor(ref xfAttr, ref cell, isOr);
				BLANK blank = new BLANK((ushort)sy, (ushort)sx, (short)newXfNo);
				return data.SortedAppend((short)BIFFRECORDTYPE.BLANK, 6, blank.GetBytes(), (ushort)sy, (short)sx, (short)sx, 0, 0);
			}
		}

		private int SetXfExt(int sx, int sy, int ex, int ey, CELLATTR cell, bool isOr)
		{
			// Columns must be 0..255 and rows below 65536. Reversed corners are swapped so that sx
			// <= ex and sy <= ey.
			if (sx < 0 || sx >= 256 || ex < 0 || ex >= 256) return (int)XlsErr.W_EXTSIZE;
			if (sy >= 0x10000 || ey >= 0x10000) return (int)XlsErr.W_EXTSIZE;
			int temp;
			if (ex < sx)
			{
				temp = sx; sx = ex; ex = temp;
			}
			if (ey < sy)
			{
				temp = sy; sy = ey; ey = temp;
			}
			int x, dx;
			// area 拡張
			int psx = sy << 8 | sx;
			int pex = ey << 8 | ex;
			short id = -1;
			short len = -1;
			byte[] b = null;
			// A bitmap with one bit for each of the 65536 rows, set for every row that already has
			// any record. It lets empty rows take a fast path.
			byte[] exist = new byte[8192];
			ushort row = 0;
			data.Top();
			for (XlsListNode node = data.GetNode(); node != null; node = node.nextNode)
			{
				row = XlsBitConverter.ToUInt16(node.data, 0);
				exist[row >> 3] |= (byte)(1 << (row & 7));
			}
			int counter = ex - sx + 1;
			// Byte size of the XF array for counter columns, used as the MULBLANK length minus its
			// 6 fixed bytes.
			int reccnt = counter * 2;

			CELLATTR blankCell = xlsBookData.GetXfPtr(0xF);
			// The merge flag is cleared before blankXfNo is computed, so the XF written over
			// existing records lacks it. The flag only decides whether a MERGECELL record is
			// added.
			short fMergeCell = cell.fMergeCell;
			cell.fMergeCell = 0;
			short blankXfNo = (short)xlsBookData.GetXfor(ref blankCell, ref cell, isOr);
			if (fMergeCell == 1)
			{
				if (sx != ex || sy != ey)
				{
					// A MERGECELL record is appended only for a multi-cell range that differs from
					// the last one appended.
					if (MERGECELL.sx != sx || MERGECELL.sy != sy || MERGECELL.ex != ex || MERGECELL.ey != ey)
					{
						MERGECELL.sx = (ushort)sx;
						MERGECELL.sy = (ushort)sy;
						MERGECELL.ex = (ushort)ex;
						MERGECELL.ey = (ushort)ey;
						mergeCell.Append((short)BIFFRECORDTYPE.MERGECELL, 8, MERGECELL.GetBytes());
					}
				}
			}
			MULBLANK mulBlank = new MULBLANK();
			// The extra last slot holds the range's last column, which MULBLANK stores after its
			// XF array.
			mulBlank.rgixfe = new short[counter + 1];
            for (; sy <= ey; sy++)
			{
				for (dx = 0; dx < counter; dx++)
				{
					int itemIndex = GetXfno(15, sx + dx, sy);
					CELLATTR xfAttr = xlsBookData.GetXfPtr(itemIndex);
					int newXfNo = xlsBookData.GetXfor(ref xfAttr, ref cell, isOr);
					mulBlank.rgixfe[dx] = (short)newXfNo;
				}
				mulBlank.rw = (ushort)sy;
				mulBlank.colFirst = (ushort)sx;
				mulBlank.rgixfe[counter] = (short)ex;
				int offset = sy >> 3;
				int bit = 1 << (sy & 0x07);
				// For a row with no records, one BLANK is appended when the range is a single
				// column, otherwise one MULBLANK spanning sx..ex. A failed append ends the row
				// loop early, and the check after the loop then reports the error.
				if ((exist[offset] & bit) == 0)
				{
					if (sx == ex)
					{
                            if (data.SortedAppend((short)BIFFRECORDTYPE.BLANK, 6, mulBlank.GetBytes(), (ushort)sy, (short)sx, (short)ex, 0, 0) != 0)
                            break;
					}
					else
					{
						if(data.SortedAppend((short)BIFFRECORDTYPE.MULBLANK, (short)(reccnt + 6), mulBlank.GetBytes(), (ushort)sy, (short)sx, (short)ex, 0, 0) != 0)
                            break;
					}
                    continue;
				}
				// Maps each column of row sy to the record covering it and to the offset of its XF
				// entry within that record's XF area. The XF itself lies at 4 + position. BOOLERR
				// records are not mapped here, unlike in GetXfAddr.
				byte[][] colRecord = new byte[256][];
				int[] position = new int[256];
				BLANK head = new BLANK();
                data.Top(0, sy);
				for(XlsListNode node = data.GetNode(); node !=null; node = node.nextNode)
				{
					id = node.id;
					len = node.len;
					b = node.data;
					head.SetBytes(b);
					if (head.rw == sy)
					{
						switch (id)
						{
							case (int)BIFFRECORDTYPE.BLANK:
							case (int)BIFFRECORDTYPE.RK:
							case (int)BIFFRECORDTYPE.LABELSST:
							case (int)BIFFRECORDTYPE.FORMULA:
							case (int)BIFFRECORDTYPE.NUMBER:
								colRecord[head.col] = b;
								continue;
							default:
								break;
						}
					}
					if (head.rw == sy && id == (int)BIFFRECORDTYPE.MULBLANK)
					{
						short count = (short)((len - 6) / 2);
						for (x = 0; x < count; x++)
						{
							colRecord[head.col + x] = b;
							position[head.col + x] = (x * 2);
						}
						continue;
					}
					if (head.rw == sy && id == (int)BIFFRECORDTYPE.MULRK)
					{
						short count = (short)((len - 6) / 6);
						for (x = 0; x < count; x++)
						{
							colRecord[head.col + x] = b;
							position[head.col + x] = (x * 6);
						}
						continue;
					}
				}
				for (x = sx; x <= ex; x++)
				{
					if (colRecord[x] != null)
					{
						// Covered cells are rewritten in place. Without isOr they get blankXfNo,
						// which is XF 15 combined with the new attributes. With isOr the new
						// attributes are merged into each cell's own XF.
						short xfno = blankXfNo;
						if (isOr)
						{
							CELLATTR oldCell = xlsBookData.GetXfPtr(XlsBitConverter.ToInt16(colRecord[x], 4 + position[x]));
							xfno = (short)xlsBookData.GetXfor(ref oldCell, ref cell, isOr);
							if (xfno < 0)
							{
								// A negative ey stops the row loop and makes the final check
								// report E_INVALIDPARAM.
								ey = -2;
								break;
							}
						}
						Array.Copy(BitConverter.GetBytes(xfno), 0, colRecord[x], 4 + position[x], 2);
						continue;
					}
					// Counts consecutive uncovered columns from x and fills them with one record.
					// Example: range 2..6 with records only at column 4 gives a MULBLANK for
					// columns 2..3, the existing record at 4, and a BLANK at 6.
					int gapCount = 0;
                    for(int i = x; i <= ex; i++)
					{
						if (colRecord[i] != null)
							break;
						gapCount++;
					}
					// 隙間のセルは列 x からの書式を持つ
					MULBLANK gap = new MULBLANK();
					gap.rw = (ushort)sy;
					gap.colFirst = (ushort)x;
					gap.rgixfe = new short[gapCount + 1];
					// Reuses the XFs already resolved for this row, which start at offset x - sx
					// in mulBlank.rgixfe.
					Array.Copy(mulBlank.rgixfe, x - sx, gap.rgixfe, 0, gapCount);
					if (gapCount == 1)
					{
                        if (data.SortedAppend((short)BIFFRECORDTYPE.BLANK, 6, gap.GetBytes(), (ushort)sy, (short)x, (short)x, 0, 0) != 0)
                            {ey = -1;break;}
						continue;
					}
					gap.rgixfe[gapCount] = (short)(x + gapCount - 1);
                    if (data.SortedAppend((short)BIFFRECORDTYPE.MULBLANK, (short)(gapCount * 2 + 6), gap.GetBytes(), (ushort)sy, (short)x, (short)(x + gapCount - 1), 0, 0) != 0)
                        {ey = -1; break;}
					// Jumps to the last gap column; the loop's increment then moves to the next
					// covered column.
					x = x + gapCount - 1;
				}
			}
			// sy <= ey means the row loop broke before finishing, and ey < 0 signals an inner
			// failure. In either case nothing more is updated.
			if (sy <= ey || ey < 0)
				return (int)XlsErr.E_INVALIDPARAM;

			// Both corners widen the written bounds, so later writes inside the range look up
			// existing records.
			if (psx < sPoint.value) sPoint.value = psx;
			if (psx > ePoint.value) ePoint.value = psx;
			if (pex < sPoint.value) sPoint.value = pex;
			if (pex > ePoint.value) ePoint.value = pex;

			return (int)XlsErr.F_NOERROR;
		}

		/// <summary>
		/// byte配列からCellAttrに変換
		/// </summary>
		private CELLATTR SetXfToAttr(byte[] bytes)
		{
			short t;
			int tt;
			if (bytes == null) return null;
			CELLATTR attr = new CELLATTR();
			try
			{
				attr.ifnt = XlsBitConverter.ToInt16(bytes, 0);
				attr.ifmt = XlsBitConverter.ToInt16(bytes, 2);

				t = XlsBitConverter.ToInt16(bytes, 4);
				attr.fLocked = (short)(t & 0x01);
				attr.fHidden = (short)((t >> 1) & 0x01);

				t = XlsBitConverter.ToInt16(bytes, 6);
				attr.alc = (short)(t & 0x07);
				// An alignment of 7 plus bit 7 set becomes 8.
				if (attr.alc == 7) attr.alc += (short)((t >> 7) & 0x01);
				attr.fWrap = (short)((t >> 3) & 0x01);
				attr.alcV = (short)((t >> 4) & 0x07);
				attr.trot = (short)((t >> 8) & 0xff);

				t = XlsBitConverter.ToInt16(bytes, 8);
				attr.cIndent = (short)(t & 0x0f);
				attr.fShrinkToFit = (short)((t >> 4) & 0x01);
				attr.fMergeCell = (short)((t >> 5) & 0x01);

				t = XlsBitConverter.ToInt16(bytes, 10);
				attr.dgTop = (short)((t >> 8) & 0x0f);
				attr.dgBottom = (short)((t >> 12) & 0x0f);

				attr.dgLeft = (short)(t & 0x0f);
				attr.dgRight = (short)((t >> 4) & 0x0f);

				t = XlsBitConverter.ToInt16(bytes, 12);
				attr.icvLeft = (short)(t & 0x007f);
				attr.icvRight = (short)((t >> 7) & 0x007f);
				attr.grbitDiag = (short)((t >> 14) & 0x03);

				tt = XlsBitConverter.ToInt32(bytes, 14);
				attr.icvTop = (short)(tt & 0x007f);
				attr.icvBottom = (short)((tt >> 7) & 0x007f);
				attr.fls = (short)((tt >> 26) & 0x3f);
				attr.icvDiag = (short)((tt >> 14) & 0x007f);
				attr.dgDiag = (short)((tt >> 21) & 0x0f);

				t = XlsBitConverter.ToInt16(bytes, 18);
				attr.icvFore = (short)(t & 0x007f);
				attr.icvBack = (short)((t >> 7) & 0x007f);
				// When fls is 1, foreground and background colors are swapped.
				if (attr.fls == 1)
				{
					t = attr.icvFore;
					attr.icvFore = attr.icvBack;
					attr.icvBack = t;
				}
			}
			catch
			{
				return null;
			}
			return attr;
		}

		/// <summary>
		/// 高水準記録書込み
		/// </summary>
		private int RecordWrite(int x, int y, int id, int len, byte[] bytes, int isOr, int dlen)
		{
			int ret;
			ret = CheckPoint(x, y);
			if (ret != (int)XlsErr.F_NOERROR) return ret;
			// Sets the next write position to the cell after (x, y), wrapping past column 255.
			// Example: (255, 4) gives (0, 5).
			currentX = x; currentY = y;
            if (++currentX >= 256)
            {
                currentX = 0;
                currentY++;
            }
            int p = 0;
			int xp = y << 8 | x;
			if (xp < sPoint.value) { sPoint.value = xp; isOr = 0; }
			// A cell outside the bounds has no record to merge with, so isOr is dropped. p is 1
			// only when the cell lies after every earlier cell.
			if (xp > ePoint.value) { ePoint.value = xp; isOr = 0; p = 1; }

			// Reads the row, column and XF index at the head of the record being written.
			BLANK revCell = new BLANK(bytes);
			if (isOr == 0 || attrReset != 0)
			{
				revCell.ixfe = (short)GetXfno(revCell.ixfe, x, y);
				revCell.Update();
				
				ret = data.SortedAppend((short)id, (short)len, bytes, (ushort)y, (short)x, (short)x, p, (short)dlen);
				if (ret == 0) { return ((int)XlsErr.F_NOERROR); }
				else { return (int)XlsErr.E_NOMEMERR; }
			}
			int index = -1;
			byte[] b = GetXfAddr(x, y, ref index);
			// A new non-default XF that differs from the existing one is merged into it. A default
			// XF, or one equal to the existing one, keeps the cell's existing format.
			if (revCell.ixfe != 15 && index >= 0 && revCell.ixfe != XlsBitConverter.ToInt16(b, index))
			{
				short newXfIndex = revCell.ixfe;
				CELLATTR newAttr = xlsBookData.GetXfPtr(newXfIndex);
				CELLATTR oldAttr = xlsBookData.GetXfPtr(XlsBitConverter.ToInt16(b, index));
				newXfIndex = (short)xlsBookData.GetXfor(ref oldAttr, ref newAttr, isOr != 0);
				if (newXfIndex < 0) return newXfIndex;
				revCell.ixfe = newXfIndex;
			}
			else if (index >= 0)
			{
				revCell.ixfe = XlsBitConverter.ToInt16(b, index);
			}

			// A default XF still present at this point is replaced by the row or column format.
			revCell.ixfe = (short)GetXfno(revCell.ixfe, x, y);
			revCell.Update();

			ret = data.SortedAppend((short)id, (short)len, bytes, (ushort)y, (short)x, (short)x, p, (short)dlen);
			if (ret == 0) { return ((int)XlsErr.F_NOERROR); }
			else { return (int)XlsErr.E_NOMEMERR; }
		}

		/// <summary>
		/// 変数展開可能かどうか
		/// </summary>
		private bool IsTxoVarName(byte[] bytes, int len)
		{
			// Bit 1 of the insert mode disables keyword expansion.
			if ((xlsBookData.GetInsertMode() & 2) != 0) return false;
			return xlsBookData.IsKeyword(XlsShared.GetUniString(bytes, 0, 1).Trim());
		}

        /// <summary>
        /// 共有グループデータを取得する
        /// まずとグループ化された最初のshapeかを判定し、次にグループの長さとコピーは否かを取得。
        /// </summary>
        private void GetGroupData(byte[] bytes, int len, ref SHAPEGROUP shapeGroup)
		{
			int strpos = 0;
			int groupStartPos = 0;
			// A 16-bit marker 30 bytes before the end means the shape is not part of a group, and
			// the group fields are left untouched.
			if (XlsBitConverter.ToUInt16(bytes, len - 30) == 0xF00F)
			{
				shapeGroup.isGroup = false;
				return;
			}
			shapeGroup.Init();
			uint op;
			byte groupMark = bytes[2];
			if (groupMark == 0x02)
			{
				strpos += 80;
			}
			// Scans byte by byte up to len - 24. The last group marker found sets the group length
			// and start. The copy marker sets isCopy and ends the scan.
			do
			{
				op = XlsBitConverter.ToUInt32(bytes, strpos);
				if (op == 0xF003000F)
				{
					shapeGroup.groupLength = XlsBitConverter.ToInt32(bytes, strpos + 0x04);
					groupStartPos = strpos;
				}
				if (op == 0x388)
				{
					shapeGroup.isCopy = true;
					break;
				}
				strpos++;
			} while (strpos != len - 24);

			shapeGroup.isGroup = true;
			shapeGroup.isGroupFirst = true;
			// Converts the group length to an end offset within bytes.
			shapeGroup.groupLength = (shapeGroup.groupLength + groupStartPos);
			shapeGroup.sx = XlsBitConverter.ToUInt32(bytes, groupStartPos + 0x18);
			shapeGroup.sy = XlsBitConverter.ToUInt32(bytes, groupStartPos + 0x1C);
			shapeGroup.ex = XlsBitConverter.ToUInt32(bytes, groupStartPos + 0x20);
			shapeGroup.ey = XlsBitConverter.ToUInt32(bytes, groupStartPos + 0x24);
			// Turns the end corner into a width and height. Example: sx 10 and ex 50 give ex 40.
			if (shapeGroup.sx > 0)
				shapeGroup.ex -= shapeGroup.sx;
			if (shapeGroup.sy > 0)
				shapeGroup.ey -= shapeGroup.sy;
		}
		#endregion
	}
}
