/*
 * Holds an already loaded NPOI XSSFWorkbook, exposed unchanged through the read-only Book
 * property.
 */
using NPOI.XSSF.UserModel;

namespace JalvoRia.ExcelCreator.Xlsx
{
    /// <summary>読み込んだ .xlsx ブック</summary>
    public class XlsxCore
    {
        public XlsxCore(XSSFWorkbook book)
        {
            Book = book;
        }

        public XSSFWorkbook Book { get; }
    }
}
