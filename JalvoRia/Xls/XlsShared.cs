using System.Text;

namespace JalvoRia.XlsShared
{
	/// <summary>
	/// BIFF8 のレコード番号 ([MS-XLS])
	/// </summary>
	internal enum BIFFRECORDTYPE
	{
		FORMULA = 0x0006,
		EOF = 0x000A,
		STANDARDWIDTH = 0x0099,
		MULRK = 0x00BD,
		MULBLANK = 0x00BE,
		MERGECELL = 0x00E5,
		LABELSST = 0x00FD,
		BLANK = 0x0201,
		NUMBER = 0x0203,
		BOOLERR = 0x0205,
		INDEX = 0x020B,
		RK = 0x027E,
	}

	/// <summary>
	/// 処理結果 (0 は正常, 正は警告, 負はエラー)
	/// </summary>
	internal enum XlsErr
	{
		F_NOERROR = 0,
		W_EXTSIZE = 1,
		E_INVALIDPARAM = -1,
		E_NOMEMERR = -2,
	}

	/// <summary>
	/// リトルエンディアンの数値を読む
	/// </summary>
	internal static class XlsBitConverter
	{
		internal static short ToInt16(byte[] b, int i) { return (short)(b[i] | b[i + 1] << 8); }
		internal static ushort ToUInt16(byte[] b, int i) { return (ushort)(b[i] | b[i + 1] << 8); }
		internal static int ToInt32(byte[] b, int i) { return b[i] | b[i + 1] << 8 | b[i + 2] << 16 | b[i + 3] << 24; }
		internal static uint ToUInt32(byte[] b, int i) { return (uint)ToInt32(b, i); }
	}
}

namespace JalvoRia.Xls
{
	using JalvoRia.XlsShared;

	/// <summary>
	/// BIFF8 の文字列 (JalvoRia.Xls の中では名前 XlsShared が名前空間 JalvoRia.XlsShared より先に見つかるよう、ここに置く)
	/// </summary>
	internal static class XlsShared
	{
		/// <summary>
		/// 文字数 (cchSize バイト), オプション (1 バイト, bit0 が 1 なら UTF-16), 文字 の並びを読む
		/// </summary>
		internal static string GetUniString(byte[] bytes, int pos, int cchSize)
		{
			int cch = cchSize == 1 ? bytes[pos] : XlsBitConverter.ToUInt16(bytes, pos);
			pos += cchSize;
			if ((bytes[pos] & 0x01) != 0)
				return Encoding.Unicode.GetString(bytes, pos + 1, cch * 2);
			return Encoding.GetEncoding(28591).GetString(bytes, pos + 1, cch);
		}
	}
}
