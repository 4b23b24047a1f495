/*
 * Turns the open workbook into a PDF. It wraps the workbook in a format-specific core that matches
 * whether the file is .xls or .xlsx, and hands that core to a PdfCreator. It then copies every
 * Pdf* setting held on Creator onto the PdfCreator and calls SaveAs. OpenBook must have run first,
 * because book is read directly.
 */
using NPOI.HSSF.UserModel;
using NPOI.XSSF.UserModel;

namespace JalvoRia.ExcelCreator
{
    public partial class Creator
    {
        /// <summary>開いているブックを Pdf* の設定 (PdfOption) で PDF にして fileName へ保存する</summary>
        public ErrorNo SavePdf(string fileName)
        {
            // An HSSFWorkbook (.xls) goes to Xls.XlsCore and any other workbook is cast to
            // XSSFWorkbook for Xlsx.XlsxCore. PdfStreamMode is given to the constructor rather
            // than set as a property afterwards.
            using (PdfCreator pdf = book is HSSFWorkbook ? new PdfCreator(new Xls.XlsCore((HSSFWorkbook)book), PdfStreamMode)
                                                         : new PdfCreator(new Xlsx.XlsxCore((XSSFWorkbook)book), PdfStreamMode))
            {
                // The settings are plain copies taken at this moment. Later changes to the Creator
                // properties do not reach this PdfCreator.
                pdf.PdfTitle = PdfTitle;
                pdf.PdfAuthor = PdfAuthor;
                pdf.PdfSubject = PdfSubject;
                pdf.PdfApplication = PdfApplication;
                pdf.PdfProducer = PdfProducer;
                pdf.PdfImageType = PdfImageType;
                pdf.PdfEmbedFonts = PdfEmbedFonts;
                pdf.PdfQuality = PdfQuality;
                pdf.PdfPatternQuality = PdfPatternQuality;
                pdf.IsReplaceYenSign = PdfIsReplaceYenSign;
                pdf.PdfOwnerPassword = PdfOwnerPassword;
                pdf.PdfUserPassword = PdfUserPassword;
                pdf.PdfEncryptionType = PdfEncryptionType;
                pdf.PdfPermit = PdfPermit;
                pdf.PdfEUDCFiles = PdfEUDCFiles;
                pdf.PdfIsRegacyFontStyle = PdfIsRegacyFontStyle;
                pdf.ApplyPrintArea = ApplyPrintArea;
                // The ErrorNo from SaveAs is returned as is, and the using block disposes the
                // PdfCreator after SaveAs returns.
                return pdf.SaveAs(fileName);
            }
        }
    }
}
