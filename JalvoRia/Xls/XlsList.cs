/*
 * Keeps BIFF records in a singly linked list whose nodes own copies of their bytes, with a cursor
 * that Top positions and SortedRead returns and advances. SortedAppend keeps cell records ordered
 * by the row and column in their first two 16-bit words. It drops existing cells that the new
 * record covers and splits MULBLANK or MULRK records that overlap it only in part.
 */
using System;
using JalvoRia.XlsShared;

namespace JalvoRia.Xls
{
	/// <summary>
	/// BIFF レコード 1 つ (レコード番号, 長さ, 内容)
	/// </summary>
	internal class XlsListNode
	{
		internal short id;
		internal short len;
		internal byte[] data;
		internal XlsListNode nextNode;
	}

	/// <summary>
	/// BIFF レコードのリスト。SortedAppend は内容の先頭 2 語 (行, 列) の順に並べる
	/// </summary>
	internal class XlsList
	{
		XlsListNode head;
		XlsListNode current;

		/// <summary>
		/// 先頭へ
		/// </summary>
		internal void Top() { current = head; }

		/// <summary>
		/// 行 row の最初のレコードへ
		/// </summary>
		internal void Top(uint row) { Top(0, (int)row); }

		/// <summary>
		/// (行 y, 列 x) 以降の最初のレコードへ
		/// </summary>
		internal void Top(int x, int y)
		{
			// Stops at the first node whose key is not below Key(y, x). For example, Top(3, 2)
			// seeks key 0x20003, which is the first record at row 2 column 3 or later, or null if
			// there is none.
			for (current = head; current != null && Key(current) < Key(y, x); current = current.nextNode) ;
		}

		internal XlsListNode GetNode() { return current; }

		/// <summary>
		/// 今のレコードを返し、next が 0 でなければ次へ進む。レコードがなければ -1
		/// </summary>
		internal int SortedRead(ref short id, ref short len, ref byte[] bytes, int next)
		{
			if (current == null) return -1;
			id = current.id;
			len = current.len;
			bytes = current.data;
			if (next != 0) current = current.nextNode;
			return 0;
		}

		/// <summary>
		/// 末尾に加える
		/// </summary>
		internal void Append(short id, short len, byte[] bytes)
		{
			XlsListNode last = null;
			for (XlsListNode n = head; n != null; n = n.nextNode) last = n;
			Link(last, NewNode(id, len, bytes));
		}

		/// <summary>
		/// 行 row の列 colFirst～colLast のセルのレコードを行・列の順の位置に加える。
		/// その範囲にあった既存のセルは外し、MULBLANK / MULRK の範囲外の部分は残す。
		/// p, dlen は呼び出し側の情報で、並べ方には使わない
		/// </summary>
		internal int SortedAppend(short id, short len, byte[] bytes, ushort row, short colFirst, short colLast, int p, short dlen)
		{
			XlsListNode prev = null, last = null, left = null, right = null;
			for (XlsListNode n = head; n != null; n = n.nextNode)
			{
				// w is the bytes per cell in the record's array (2 for MULBLANK, 6 for MULRK, 0
				// for single-cell records). e is the last column, which the multi-cell kinds keep
				// in their final two bytes.
				int w = n.id == (short)BIFFRECORDTYPE.MULBLANK ? 2 : n.id == (short)BIFFRECORDTYPE.MULRK ? 6 : 0;
				int b = XlsBitConverter.ToUInt16(n.data, 2);
				int e = w == 0 ? b : XlsBitConverter.ToUInt16(n.data, n.len - 2);
				if (XlsBitConverter.ToUInt16(n.data, 0) == row && b <= colLast && e >= colFirst)
				{
					if (last == null) head = n.nextNode; else last.nextNode = n.nextNode;
					// Parts outside the new range survive. An existing MULBLANK over columns 2..6
					// hit by a new cell at column 4 leaves Part(2..3) and Part(5..6).
					if (b < colFirst) left = Part(n, w, b, colFirst - 1);
					if (e > colLast) right = Part(n, w, colLast + 1, e);
					continue;
				}
				last = n;
				// prev becomes the last kept node keyed before (row, colFirst), which is the right
				// insertion point only while the list is already sorted.
				if (Key(n) < Key(row, colFirst)) prev = n;
			}
			// Link returns the node it inserted, so left, the new record and right are chained in
			// column order after prev, or at the head when prev is null.
			if (left != null) prev = Link(prev, left);
			prev = Link(prev, NewNode(id, len, bytes));
			if (right != null) Link(prev, right);
			return 0;
		}

		/// <summary>
		/// MULBLANK / MULRK (1 セル w バイト) の列 from～to を取り出す。1 セルなら BLANK / RK にする
		/// </summary>
		static XlsListNode Part(XlsListNode n, int w, int from, int to)
		{
			int count = to - from + 1;
			// The multi-cell form is a 4-byte row and first-column header, count cells of w bytes,
			// and a 2-byte last column. A single cell needs only 4 + w bytes, which is 6 for BLANK
			// and 10 for RK.
			byte[] d = new byte[count > 1 ? 6 + count * w : 4 + w];
			Array.Copy(n.data, d, 2);
			Array.Copy(BitConverter.GetBytes((ushort)from), 0, d, 2, 2);
			// The source offset skips the header and the cells before from. A MULBLANK starting at
			// column 2, cut from column 5, copies from byte 4 + 3 × 2 = 10.
			Array.Copy(n.data, 4 + (from - XlsBitConverter.ToUInt16(n.data, 2)) * w, d, 4, count * w);
			if (count > 1) Array.Copy(BitConverter.GetBytes((ushort)to), 0, d, d.Length - 2, 2);
			short id = count > 1 ? n.id : (short)(w == 2 ? BIFFRECORDTYPE.BLANK : BIFFRECORDTYPE.RK);
			return new XlsListNode { id = id, len = (short)d.Length, data = d };
		}

		static XlsListNode NewNode(short id, short len, byte[] bytes)
		{
			byte[] data = new byte[len];
			// The bytes are copied, so the caller may reuse its buffer after appending.
			Array.Copy(bytes, data, len);
			return new XlsListNode { id = id, len = len, data = data };
		}

		XlsListNode Link(XlsListNode prev, XlsListNode node)
		{
			if (prev == null) { node.nextNode = head; head = node; }
			else { node.nextNode = prev.nextNode; prev.nextNode = node; }
			return node;
		}

		static long Key(int row, int col) { return (long)row << 16 | (uint)col; }
		static long Key(XlsListNode n) { return Key(XlsBitConverter.ToUInt16(n.data, 0), XlsBitConverter.ToUInt16(n.data, 2)); }
	}
}
