using System;
using System.Collections.Generic;
using System.Reflection;
using JalvoRia.XlsShared;

namespace JalvoRia.Xls
{
	/// <summary>
	/// ブック全体の情報 (シートの位置, 書式 (XF), 既定の幅とフォント, 変数名)
	/// </summary>
	internal class XlsBookData
	{
		internal XlsStorage baseXlsStorage;
		internal List<int> sheetPos = new List<int>();	// シートごとの BOF の位置
		internal int currentSheetNo;
		internal int defaultColWidth;	// 標準の列幅 (1/256 文字)
		internal double defaultFontPoint;
		internal List<CELLATTR> xf = new List<CELLATTR>();	// 0～14 はスタイル, 15 はセルの標準書式
		internal int insertMode;	// bit1 が 1 なら変数を展開しない
		internal List<string> keywords = new List<string>();

		internal int GetStartPos(int sheetNo) { return sheetPos[sheetNo]; }

		internal CELLATTR GetXfPtr(int xfno) { return xf[xfno]; }

		/// <summary>
		/// cell の指定された (-1 でない) 項目を、isOr なら oldCell に、でなければ標準書式 (XF 15) に重ねた書式の番号。
		/// 同じ書式があればその番号、なければ加える
		/// </summary>
		internal int GetXfor(ref CELLATTR oldCell, ref CELLATTR cell, bool isOr)
		{
			CELLATTR baseCell = isOr ? oldCell : xf[0xF];
			CELLATTR attr = new CELLATTR();
			foreach (FieldInfo f in CELLATTR.fields)
				f.SetValue(attr, (short)f.GetValue(cell) >= 0 ? f.GetValue(cell) : f.GetValue(baseCell));
			for (int i = 0xF; i < xf.Count; i++)
			{
				if (Array.TrueForAll(CELLATTR.fields, f => f.GetValue(attr).Equals(f.GetValue(xf[i]))))
					return i;
			}
			xf.Add(attr);
			return xf.Count - 1;
		}

		internal int GetInsertMode() { return insertMode; }

		internal bool IsKeyword(string s) { return keywords.Contains(s); }
	}

	/// <summary>
	/// Workbook ストリームの BIFF レコード (番号 2 バイト, 長さ 2 バイト, 内容) を読む
	/// </summary>
	internal class XlsStorage
	{
		byte[] stream;
		int pos;
		internal byte[] buffer = new byte[8224];	// 読んだレコードの内容

		internal XlsStorage(byte[] stream) { this.stream = stream; }

		internal void Seek(int no) { pos = no; }

		/// <summary>
		/// 次のレコードを buffer に読む。ストリームの終わりなら -1
		/// </summary>
		internal int ReadRecord(ref short id, ref short len)
		{
			if (pos + 4 > stream.Length) return -1;
			id = XlsBitConverter.ToInt16(stream, pos);
			len = XlsBitConverter.ToInt16(stream, pos + 2);
			Array.Copy(stream, pos + 4, buffer, 0, len);
			pos += 4 + len;
			return 0;
		}
	}
}
