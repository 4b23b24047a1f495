/*
 * Wraps a Win32 GDI device context handle so that it can be released through Dispose. The string
 * constructor tries a display DC when the name is null or empty, then a DC for the named printer,
 * and finally a memory DC compatible with the screen. It stops at the first non-zero handle.
 * Release deletes a non-zero handle and then zeroes the field, so calling Release or Dispose again
 * never deletes the same DC twice.
 */
using System;
using System.Runtime.InteropServices;

namespace JalvoRia.ExcelCreator
{
    using HDC = IntPtr;

    public class Hdc : IDisposable
    {
        [DllImport("gdi32.dll")]
        static extern HDC CreateDC(string driver, string device, string output, HDC initData);

        [DllImport("gdi32.dll", CharSet = CharSet.Unicode)]
        static extern HDC CreateCompatibleDC(HDC hdc);

        [DllImport("gdi32.dll", CharSet = CharSet.Unicode)]
        static extern bool DeleteDC(HDC hdc);

        protected bool disposed;//Disposeした場合にtrueにするフラグ
        HDC hdc;

        //コンストラクタ
        public Hdc()
        {
            // An IntPtr created with new is zero, which serves here as the "no DC" value.
            hdc = new HDC();
        }
        /// <summary>
        /// For a non-empty printerName, hdc is still zero on entry, so the display step is skipped
        /// and the printer is tried first.
        /// </summary>
        public Hdc(string printerName)
        {
            if (printerName == null || printerName.Length == 0)
            {
                hdc = CreateDC("DISPLAY", null, null, new HDC());
            }
            // Zero is also what CreateDC returns on failure, so each fallback runs only when every
            // earlier attempt produced nothing.
            if (hdc == new HDC())
            {
                hdc = CreateDC(null, printerName, null, new HDC());    // プリンタから
            }
            if (hdc == new HDC())
            {
                hdc = CreateCompatibleDC(new HDC());        // 失敗したのでメモリDCを作成
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        protected virtual void Dispose(bool disposing)
        {
            if (!disposed)
            {
                if (disposing)
                {
                    Release();
                }
                disposed = true;
            }
        }

        public HDC HDC
        {
            get
            {
                return this.hdc;
            }
        }

        public void Release()
        {
            if (hdc != new IntPtr())
            {
                DeleteDC(hdc);
            }
            hdc = new HDC();
        }
    }
}
