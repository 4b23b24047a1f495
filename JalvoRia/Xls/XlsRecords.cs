using System;
using System.Reflection;
using JalvoRia.XlsShared;

namespace JalvoRia.Xls
{
	/// <summary>
	/// ROW レコード (16 バイト: rw, colMic, colMac, miyRw, 予約 4 バイト, grbit, ixfe)
	/// </summary>
	internal class ROW
	{
		internal ushort rw;
		internal ushort grbit;	// bit7 (fGhostDirty) が 1 なら行に書式あり
		internal ushort ixfe;
		internal void SetBytes(byte[] bytes, int pos)
		{
			rw = XlsBitConverter.ToUInt16(bytes, pos);
			grbit = XlsBitConverter.ToUInt16(bytes, pos + 12);
			ixfe = (ushort)(XlsBitConverter.ToUInt16(bytes, pos + 14) & 0x0fff);
		}
	}

	/// <summary>
	/// COLINFO レコード (colFirst, colLast, coldx, ixfe, grbit, 予約)
	/// </summary>
	internal class COLINFO
	{
		byte[] bytes;
		int pos;
		internal ushort colFirst;
		internal ushort colLast;
		internal ushort coldx;	// 幅 (1/256 文字)
		internal ushort ixfe;
		internal ushort grbit;	// bit0 非表示, bit1 ユーザー設定
		internal void SetBytes(byte[] bytes, int pos)
		{
			this.bytes = bytes;
			this.pos = pos;
			colFirst = XlsBitConverter.ToUInt16(bytes, pos);
			colLast = XlsBitConverter.ToUInt16(bytes, pos + 2);
			coldx = XlsBitConverter.ToUInt16(bytes, pos + 4);
			ixfe = XlsBitConverter.ToUInt16(bytes, pos + 6);
			grbit = XlsBitConverter.ToUInt16(bytes, pos + 8);
		}
		/// <summary>
		/// 値を元のバイト列へ書き戻す
		/// </summary>
		internal void Update()
		{
			Buffer.BlockCopy(new ushort[] { colFirst, colLast, coldx, ixfe, grbit }, 0, bytes, pos, 10);
		}
	}

	/// <summary>
	/// BLANK レコード (rw, col, ixfe)。セルのレコードに共通の先頭 6 バイトとしても使う
	/// </summary>
	internal class BLANK
	{
		byte[] bytes;
		internal ushort rw;
		internal ushort col;
		internal short ixfe;
		internal BLANK() { }
		internal BLANK(byte[] bytes) { SetBytes(bytes); }
		internal BLANK(ushort rw, ushort col, short ixfe)
		{
			this.rw = rw;
			this.col = col;
			this.ixfe = ixfe;
		}
		internal void SetBytes(byte[] bytes)
		{
			this.bytes = bytes;
			rw = XlsBitConverter.ToUInt16(bytes, 0);
			col = XlsBitConverter.ToUInt16(bytes, 2);
			ixfe = XlsBitConverter.ToInt16(bytes, 4);
		}
		/// <summary>
		/// 値を元のバイト列へ書き戻す
		/// </summary>
		internal void Update()
		{
			Buffer.BlockCopy(new short[] { (short)rw, (short)col, ixfe }, 0, bytes, 0, 6);
		}
		internal byte[] GetBytes()
		{
			bytes = new byte[6];
			Update();
			return bytes;
		}
	}

	/// <summary>
	/// MULBLANK レコード (rw, colFirst, rgixfe, colLast)。rgixfe の最後の要素に colLast を置く
	/// </summary>
	internal class MULBLANK
	{
		internal ushort rw;
		internal ushort colFirst;
		internal short[] rgixfe;
		internal byte[] GetBytes()
		{
			byte[] b = new byte[4 + rgixfe.Length * 2];
			Buffer.BlockCopy(new ushort[] { rw, colFirst }, 0, b, 0, 4);
			Buffer.BlockCopy(rgixfe, 0, b, 4, rgixfe.Length * 2);
			return b;
		}
	}

	/// <summary>
	/// MERGECELLS レコードの結合範囲 1 つ (Ref8: rwFirst, rwLast, colFirst, colLast)
	/// </summary>
	internal class MERGECELL
	{
		internal ushort sx, sy, ex, ey;
		internal byte[] GetBytes()
		{
			byte[] b = new byte[8];
			Buffer.BlockCopy(new ushort[] { sy, ey, sx, ex }, 0, b, 0, 8);
			return b;
		}
	}

	/// <summary>
	/// GCW レコード (cb = 32, 標準幅の列のビット表 256 ビット)。cb が 0 ならシートにない
	/// </summary>
	internal class GCW
	{
		internal short cb;
		internal byte[] grbitGCW = new byte[32];
	}

	/// <summary>
	/// セル書式 (XF レコードの内容)。-1 は指定なし
	/// </summary>
	internal class CELLATTR
	{
		internal short ifnt, ifmt, fLocked, fHidden, alc, fWrap, alcV, trot, cIndent, fShrinkToFit, fMergeCell;
		internal short dgTop, dgBottom, dgLeft, dgRight, icvLeft, icvRight, grbitDiag;
		internal short icvTop, icvBottom, fls, icvDiag, dgDiag, icvFore, icvBack;
		internal static readonly FieldInfo[] fields = typeof(CELLATTR).GetFields(BindingFlags.Instance | BindingFlags.NonPublic);
		internal CELLATTR()
		{
			foreach (FieldInfo f in fields)
				f.SetValue(this, (short)-1);
		}
	}

	/// <summary>
	/// グループ化された図形の情報
	/// </summary>
	internal struct SHAPEGROUP
	{
		internal bool isGroup, isGroupFirst, isCopy;
		internal int groupLength;
		internal uint sx, sy, ex, ey;
		internal void Init() { this = new SHAPEGROUP(); }
	}

	/// <summary>
	/// シート上の位置 (行 &lt;&lt; 8 | 列)
	/// </summary>
	internal class XlsPoint
	{
		internal int value;
	}
}
