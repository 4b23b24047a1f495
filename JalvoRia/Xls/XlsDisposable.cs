using System;

namespace JalvoRia.Xls
{
	/// <summary>
	/// 破棄できる Xls のデータ
	/// </summary>
	internal abstract class XlsDisposable : IDisposable
	{
		public virtual void Dispose()
		{
		}
	}
}
