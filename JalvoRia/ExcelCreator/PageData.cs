/*
 * One output page: its sheet, the sheet's index and an inclusive cell range.
 */
namespace JalvoRia.ExcelCreator
{
    //1 ページ: シートと、そのページに出るセルの範囲 (両端を含む)
    public class PageData
    {
        public SheetViewData Sheet;
        /// <summary>
        /// View keeps only pages whose SheetIndex is below the sheetCount passed to SavePdf or
        /// SaveImage.
        /// </summary>
        public int SheetIndex;
        public int FirstColumn, LastColumn;
        public int FirstRow, LastRow;
    }
}
