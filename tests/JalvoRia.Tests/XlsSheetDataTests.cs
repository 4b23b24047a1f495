/*
 * These tests check the record rules of XlsSheetData. Each one builds a sheet over a book whose XF
 * entries 0–15 are the standard format. Private methods are called through reflection, and the
 * sheet's record lists are compared against a short text dump. Because XF entries are appended in
 * the order the calls create them, expected indices such as 16, 17 or 18 follow directly from each
 * test's call sequence.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using JalvoRia.Xls;
using JalvoRia.XlsShared;
using Xunit;

namespace JalvoRia.Tests
{
	/// <summary>
	/// XlsSheetData (.xls シートのレコード) の規則
	/// </summary>
	public class XlsSheetDataTests
	{
		/// <summary>XF 0～15 が標準書式 (ロック, 下揃え) のブックを持つシート</summary>
		static XlsSheetData NewSheet()
		{
			var book = new XlsBookData();
			// Exactly sixteen entries are added so that the first XF a test creates gets index 16.
			for (int i = 0; i <= 15; i++) book.xf.Add(Attr(a => { }));
			return new XlsSheetData { xlsBookData = book };
		}

		/// <summary>標準書式に set を施した書式</summary>
		static CELLATTR Attr(Action<CELLATTR> set)
		{
			var a = new CELLATTR();
			// Every listed field is zeroed as a short before the standard lock and vertical
			// alignment 2 are applied.
			foreach (var f in CELLATTR.fields) f.SetValue(a, (short)0);
			a.fLocked = 1; a.alcV = 2;
			set(a);
			return a;
		}

		/// <summary>
		/// Invoke writes ref and out results back into args, and exceptions arrive wrapped in
		/// TargetInvocationException.
		/// </summary>
		static object Call(XlsSheetData s, string name, params object[] args) =>
			typeof(XlsSheetData).GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(s, args);

		/// <summary>リストのレコードを "番号:内容 (2 バイトずつ)" で並べる</summary>
		static string Dump(XlsList list)
		{
			var r = new List<string>();
			list.Top();
			for (var n = list.GetNode(); n != null; n = n.nextNode)
				r.Add(n.id.ToString("X") + ":" + string.Join(",", Enumerable.Range(0, n.len / 2).Select(i => XlsBitConverter.ToInt16(n.data, i * 2))));
			return string.Join(" ", r);
		}

		static byte[] Rec(short id, params short[] d)
		{
			// The layout is a 2-byte id, a 2-byte payload length in bytes, then the payload, so
			// Skip(4) leaves only the payload.
			var b = new byte[4 + d.Length * 2];
			Buffer.BlockCopy(new short[] { id, (short)(d.Length * 2) }, 0, b, 0, 4);
			Buffer.BlockCopy(d, 0, b, 4, d.Length * 2);
			return b;
		}

		[Fact]
		public void GetColVal_NegativeIsRawZeroIsHiddenElseScaledByFont()
		{
			var s = NewSheet();
			// 11 is passed unchanged: -300 comes back as 300, 0 as 0, and 100 as 415.
			Assert.Equal(new ushort[] { 300, 0, 415 }, new[] { s.GetColVal(11, -300), s.GetColVal(11, 0), s.GetColVal(11, 100) });
		}

		[Fact]
		public void SetXf_NewCellGetsBlankOverColumnFormat_ExistingCellXfReplaced_OutsideRefused()
		{
			var s = NewSheet();
			var book = s.xlsBookData;
			book.xf.Add(Attr(a => a.ifnt = 5));	// 16: 列 0～3 の書式
			// This COLINFO payload covers columns 0–3 with width 2048 and XF 16.
			s.colWidth.Append(0x7D, 12, Rec(0, 0, 3, 2048, 16, 0, 0).Skip(4).ToArray());
			Assert.Equal(0, Call(s, "SetXf", 2, 5, new CELLATTR { dgTop = 1 }, true));
			Assert.Equal("201:5,2,17", Dump(s.data));
			Assert.Equal(0, Call(s, "SetXf", 2, 5, new CELLATTR { dgBottom = 2 }, true));
			Assert.Equal("201:5,2,18", Dump(s.data));
			Assert.Equal(new short[] { 5, 1, 2 }, new[] { book.xf[18].ifnt, book.xf[18].dgTop, book.xf[18].dgBottom });
			Assert.Equal((int)XlsErr.W_EXTSIZE, Call(s, "SetXf", 256, 0, new CELLATTR(), true));
			Assert.Equal((int)XlsErr.W_EXTSIZE, Call(s, "SetXf", 0, 65536, new CELLATTR(), true));
			Assert.Equal("201:5,2,18", Dump(s.data));
		}

		[Fact]
		public void SetXfExt_FillsGapsWithMulblankRuns_RecordsMergeOnce()
		{
			var s = NewSheet();
			Call(s, "SetXf", 3, 1, new CELLATTR { dgTop = 1 }, false);	// XF 16
			for (int i = 0; i < 2; i++)
				Assert.Equal(0, Call(s, "SetXfExt", 5, 1, 1, 0, new CELLATTR { dgLeft = 1, fMergeCell = 1 }, false));	// XF 17
			// Row 1 is split around the existing column-3 cell into MULBLANK 1–2, BLANK 3 and
			// MULBLANK 4–5, and each MULBLANK ends with its last column.
			Assert.Equal("BE:0,1,17,17,17,17,17,5 BE:1,1,17,17,2 201:1,3,17 BE:1,4,17,17,5", Dump(s.data));
			Assert.Equal("E5:0,1,1,5", Dump(s.mergeCell));
		}

		[Fact]
		public void SetXfExt_GapAfterAnExistingCellTakesItsOwnColumnsFormat()
		{
			var s = NewSheet();
			s.xlsBookData.xf.Add(Attr(a => a.ifnt = 5));	// 16: 列 2 の書式
			s.colWidth.Append(0x7D, 12, Rec(0, 2, 2, 2048, 16, 0, 0).Skip(4).ToArray());
			Call(s, "SetXf", 0, 1, new CELLATTR { dgTop = 1 }, false);
			Assert.Equal(0, Call(s, "SetXfExt", 0, 1, 3, 1, new CELLATTR { dgLeft = 1 }, true));
			// Column 2 takes XF 19 from its own column format, while columns 1 and 3 share XF 18.
			Assert.Equal("201:1,0,20 BE:1,1,18,19,18,3", Dump(s.data));
		}

		[Fact]
		public void SetXfToAttr_DecodesXfFieldsAndSwapsColoursOfSolidFill()
		{
			var b = new byte[20];
			// unchecked is needed because 0x8488 exceeds short.MaxValue.
			Buffer.BlockCopy(new short[] { 5, 14, 3, 0x2D9F, 0x32, 0x4321, unchecked((short)0x8488) }, 0, b, 0, 14);
			// The colour fields are 7 bits wide at bits 0, 7 and 14, the diagonal style is at bit
			// 21, and the fill is at bit 26.
			Buffer.BlockCopy(new int[] { 10 | 11 << 7 | 12 << 14 | 5 << 21 | 1 << 26 }, 0, b, 14, 4);
			Buffer.BlockCopy(new short[] { 64 | 65 << 7 }, 0, b, 18, 2);
			var a = (CELLATTR)Call(NewSheet(), "SetXfToAttr", b);
			Assert.Equal(new short[] { 5, 14, 1, 1, 8, 1, 1, 45, 2, 1, 1 },
				new[] { a.ifnt, a.ifmt, a.fLocked, a.fHidden, a.alc, a.fWrap, a.alcV, a.trot, a.cIndent, a.fShrinkToFit, a.fMergeCell });
			// Fill 1 is solid, so 64|65<<7 comes back swapped as fore 65 and back 64.
			Assert.Equal(new short[] { 1, 2, 3, 4, 8, 9, 2, 10, 11, 12, 5, 1, 65, 64 },
				new[] { a.dgLeft, a.dgRight, a.dgTop, a.dgBottom, a.icvLeft, a.icvRight, a.grbitDiag, a.icvTop, a.icvBottom, a.icvDiag, a.dgDiag, a.fls, a.icvFore, a.icvBack });
		}

		[Fact]
		public void RecordWrite_OverMulblankCellKeepsItsFormat()
		{
			var s = NewSheet();
			Call(s, "SetXfExt", 253, 3, 255, 3, new CELLATTR { dgTop = 1 }, false);	// XF 16
			// NUMBER payload: row 3, column 254, XF 15 and an 8-byte zero value.
			var number = Rec(0x203, 3, 254, 15, 0, 0, 0, 0).Skip(4).ToArray();
			Assert.Equal(0, Call(s, "RecordWrite", 254, 3, 0x203, 14, number, 1, 0));
			// XF 15 is ignored, and the cell keeps the MULBLANK's XF 16 while its neighbours
			// become BLANKs.
			Assert.Equal("201:3,253,16 203:3,254,16,0,0,0,0 201:3,255,16", Dump(s.data));
		}

		[Fact]
		public void GetCharPos_CountsEachHeaderSectionWithItsCode()
		{
			var args = new object[] { "&Lleft&Ccenter&Rright", 0, 0, 0 };
			Call(NewSheet(), "GetCharPos", args);
			// The counts are 6, 8 and 7, one for each section including its two-character code.
			Assert.Equal(new object[] { 6, 8, 7 }, args.Skip(1));
		}

		[Theory]
		[InlineData(true, 2304)]
		[InlineData(false, 2048)]
		public void GetStandWidth_ReadsStandardWidthAfterIndexElseBookDefault(bool withStandardWidth, int width)
		{
			// INDEX (ibXF → DEFCOLWIDTH, rgibRw → DBCELL), DEFCOLWIDTH, [STANDARDWIDTH], DBCELL, EOF
			var stream = Rec(0x20B, 0, 0, 0, 0, 1, 0, 24, 0, (short)(withStandardWidth ? 36 : 30), 0)
				.Concat(Rec(0x55, 8)).Concat(withStandardWidth ? Rec(0x99, 2304) : new byte[0])
				.Concat(Rec(0xD7, 0, 0)).Concat(Rec(0x0A)).ToArray();
			// INDEX is 24 bytes, so DEFCOLWIDTH starts at 24 and DBCELL at 36 with STANDARDWIDTH
			// or at 30 without it.
			var s = NewSheet();
			s.xlsBookData.baseXlsStorage = new XlsStorage(stream);
			s.xlsBookData.sheetPos.Add(0);
			s.xlsBookData.defaultColWidth = 2048;
			// 2304 comes from STANDARDWIDTH; without that record the book's 2048 is used.
			Assert.Equal(width, s.GetStandWidth());
		}
	}
}
