/*
 * Holds an already loaded NPOI HSSFWorkbook, exposed unchanged through read-only Book.
 */
using NPOI.HSSF.UserModel;

namespace JalvoRia.Xls
{
    /// <summary>読み込んだ .xls ブック</summary>
    public class XlsCore
    {
        public XlsCore(HSSFWorkbook book)
        {
            Book = book;
        }

        public HSSFWorkbook Book { get; }
    }
}
