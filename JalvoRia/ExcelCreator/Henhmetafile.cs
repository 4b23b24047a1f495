/*
 * Owns a handle to an enhanced metafile and deletes it with DeleteEnhMetaFile when disposed. The
 * handle is stored exactly as the constructor receives it. Release zeroes it after deletion, so
 * repeated Dispose calls delete nothing more. With the parameterless constructor the handle stays
 * zero and nothing is ever deleted.
 */
using System;
using System.Runtime.InteropServices;

namespace JalvoRia.ExcelCreator
{
    using HENHMETAFILE = IntPtr;

    public class Henhmetafile : IDisposable
    {
        [DllImport("gdi32.dll", CharSet = CharSet.Unicode)]
        static extern bool DeleteEnhMetaFile(HENHMETAFILE hEnhMetaFile);

        protected bool disposed;//Disposeした場合にtrueにするフラグ
        HENHMETAFILE metafile;

        public Henhmetafile()
        {
            metafile = new HENHMETAFILE();
        }

        public Henhmetafile(HENHMETAFILE hEnhMetafile)
        {
            metafile = hEnhMetafile;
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

        /// <summary>
        /// Still readable after Dispose, when it reads as zero.
        /// </summary>
        public HENHMETAFILE HENHMETAFILE
        {
            get
            {
                return this.metafile;
            }
        }
        void Release()
        {
            if (metafile != new IntPtr())
            {
                DeleteEnhMetaFile(metafile);
            }
            metafile = new HENHMETAFILE();
        }
    }
}
