/*
 * Holds one sheet's state: separate record lists for cells, row heights, column widths and merge
 * ranges, plus the GCW bit table, the last merge added, the used-range bounds and the next write
 * position.
 */
namespace JalvoRia.Xls
{
	internal partial class XlsSheetData
	{
		internal XlsBookData xlsBookData;
		internal XlsList data = new XlsList();	// セルのレコード
		internal XlsList rowHeight = new XlsList();	// ROW
		internal XlsList colWidth = new XlsList();	// COLINFO
		internal XlsList mergeCell = new XlsList();	// 結合範囲
		internal GCW GCW = new GCW();
		internal MERGECELL MERGECELL = new MERGECELL();	// 最後に加えた結合範囲
		internal XlsPoint sPoint = new XlsPoint { value = int.MaxValue };	// 使用範囲の始め
		internal XlsPoint ePoint = new XlsPoint { value = -1 };	// 使用範囲の終わり
		internal int attrReset;	// 0 でなければ書式を重ねずに置き換える
		internal int currentX, currentY;	// 次に書く位置

		/// <summary>
		/// Bit i lives in byte i &gt;&gt; 3 at bit i &amp; 7, so i = 10 sets mask 0x04 in byte 1.
		/// </summary>
		private static void BitSet(ref byte[] bits, int i) { bits[i >> 3] |= (byte)(1 << (i & 7)); }

		private static void BitClear(ref byte[] bits, int i) { bits[i >> 3] &= (byte)~(1 << (i & 7)); }
	}
}
