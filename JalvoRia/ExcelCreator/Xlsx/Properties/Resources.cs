/*
 * Serves 48 line images and 24 texture images, and every one is decoded afresh from the same
 * embedded bitmap resource. Each property read therefore yields a separate Bitmap that the caller
 * owns and should dispose. Nothing is cached, so reading line01 twice makes two decodes and two
 * objects, and no property's image differs from another's.
 */
using System.Drawing;
using System.IO;

namespace JalvoRia.ExcelCreator.Xlsx.Properties
{
    /// <summary>
    /// 線と模様のパターン画像 (1 bpp)。どれも白一色 8×8 の代わり (Properties/blank.bmp、
    /// 埋め込みリソース) を返す: 色を入れ替えると背景色一色になる。呼ぶたびに新しい Bitmap を返す。
    /// </summary>
    internal static class Resources
    {
        /// <summary>
        /// Loads the embedded blank.bmp by its full manifest name. If that name is not in the
        /// assembly, GetManifestResourceStream returns null and the CopyTo below throws.
        /// </summary>
        private static Bitmap Blank()
        {
            // The bytes go into a MemoryStream that is left open, because a GDI+ Bitmap built from
            // a stream needs that stream for its whole lifetime.
            MemoryStream stream = new MemoryStream();
            // The resource stream is closed by the using block once copied, which leaves the
            // Bitmap depending only on the in-memory copy.
            using (Stream s = typeof(Resources).Assembly.GetManifestResourceStream("JalvoRia.ExcelCreator.Xlsx.Properties.blank.bmp"))
            {
                // CopyTo reads the whole resource from its current position, which is the start of
                // a freshly opened stream.
                s.CopyTo(stream);
            }
            return new Bitmap(stream);
        }

        /// <summary>
        /// These properties are computed on each get, not stored, so each access runs Blank() again
        /// and reads the resource anew.
        /// </summary>
        internal static Bitmap line01 => Blank();
        internal static Bitmap line02 => Blank();
        internal static Bitmap line03 => Blank();
        internal static Bitmap line04 => Blank();
        internal static Bitmap line05 => Blank();
        internal static Bitmap line06 => Blank();
        internal static Bitmap line07 => Blank();
        internal static Bitmap line08 => Blank();
        internal static Bitmap line09 => Blank();
        internal static Bitmap line10 => Blank();
        internal static Bitmap line11 => Blank();
        internal static Bitmap line12 => Blank();
        internal static Bitmap line13 => Blank();
        internal static Bitmap line14 => Blank();
        internal static Bitmap line15 => Blank();
        internal static Bitmap line16 => Blank();
        internal static Bitmap line17 => Blank();
        internal static Bitmap line18 => Blank();
        internal static Bitmap line19 => Blank();
        internal static Bitmap line20 => Blank();
        internal static Bitmap line21 => Blank();
        internal static Bitmap line22 => Blank();
        internal static Bitmap line23 => Blank();
        internal static Bitmap line24 => Blank();
        internal static Bitmap line25 => Blank();
        internal static Bitmap line26 => Blank();
        internal static Bitmap line27 => Blank();
        internal static Bitmap line28 => Blank();
        internal static Bitmap line29 => Blank();
        internal static Bitmap line30 => Blank();
        internal static Bitmap line31 => Blank();
        internal static Bitmap line32 => Blank();
        internal static Bitmap line33 => Blank();
        internal static Bitmap line34 => Blank();
        internal static Bitmap line35 => Blank();
        internal static Bitmap line36 => Blank();
        internal static Bitmap line37 => Blank();
        internal static Bitmap line38 => Blank();
        internal static Bitmap line39 => Blank();
        internal static Bitmap line40 => Blank();
        internal static Bitmap line41 => Blank();
        internal static Bitmap line42 => Blank();
        internal static Bitmap line43 => Blank();
        internal static Bitmap line44 => Blank();
        internal static Bitmap line45 => Blank();
        internal static Bitmap line46 => Blank();
        internal static Bitmap line47 => Blank();
        internal static Bitmap line48 => Blank();
        /// <summary>
        /// Textures follow the same rule as the line images: one fresh Bitmap per get, all from the
        /// same resource.
        /// </summary>
        internal static Bitmap texture01 => Blank();
        internal static Bitmap texture02 => Blank();
        internal static Bitmap texture03 => Blank();
        internal static Bitmap texture04 => Blank();
        internal static Bitmap texture05 => Blank();
        internal static Bitmap texture06 => Blank();
        internal static Bitmap texture07 => Blank();
        internal static Bitmap texture08 => Blank();
        internal static Bitmap texture09 => Blank();
        internal static Bitmap texture10 => Blank();
        internal static Bitmap texture11 => Blank();
        internal static Bitmap texture12 => Blank();
        internal static Bitmap texture13 => Blank();
        internal static Bitmap texture14 => Blank();
        internal static Bitmap texture15 => Blank();
        internal static Bitmap texture16 => Blank();
        internal static Bitmap texture17 => Blank();
        internal static Bitmap texture18 => Blank();
        internal static Bitmap texture19 => Blank();
        internal static Bitmap texture20 => Blank();
        internal static Bitmap texture21 => Blank();
        internal static Bitmap texture22 => Blank();
        internal static Bitmap texture23 => Blank();
        internal static Bitmap texture24 => Blank();
    }
}
