/*
 * Builds a file name inside a folder that does not yet exist there.
 */
using System.IO;

namespace JalvoRia.ExcelCreator
{
    //補助
    internal static class Tools
    {
        //folder の中でまだ無いファイル名 (prefix + 乱数 + "." + ext)
        public static void GetRandomFileName(string folder, string prefix, string ext, out string fileName)
        {
            do
            {
                // The random part loses its own extension and gets ext instead; the loop repeats
                // until File.Exists reports no such file.
                fileName = Path.Combine(folder, prefix + Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) + "." + ext);
            } while (File.Exists(fileName));
        }
    }
}
