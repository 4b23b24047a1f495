/*
 * Converts an Excel workbook into a PDF or page images, given as a file path, a stream, or an
 * already loaded xls/xlsx core object. Settings stay in fields until a save, when SavePDF or
 * SaveImage copies all of them into the Document and the View, loads the sheets into the View
 * through SetViewData, and renders. A stream source is first copied into a temporary work file,
 * whose path replaces excelFileName. That file is deleted after a successful save, when
 * ExcelFileName is set, and on Dispose.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.ComponentModel;

namespace JalvoRia.ExcelCreator
{
    //PDF作成クラス
    public class PdfCreator:IDisposable
    {
        //定数
        private const string productName = "ExcelCreator 2016";//BookDocにて定義されているProduct名と一致させる事
        /// <summary>
        /// Default value of PdfAuthor.
        /// </summary>
        private const string companyName = "JalvoRia Corp.";//BookDocにて定義されているCompany名と一致させる事

        protected bool disposed; //Disposeした場合にtrueにするフラグ

        //フィールド
        private View view;//ビュー用クラス
        /// <summary>
        /// Set true after the first save attempt; from then on SetViewData is skipped and the
        /// sheetCount from that attempt is reused, even when it was zero.
        /// </summary>
        private bool isSetViewData;
        private int sheetCount;
        private string excelFileName;//対象パスファイル名
        private bool doubleMode;//傾斜補正指定
        private string pdfTitle = productName;//PDF ドキュメント タイトル
        private string pdfAuthor = companyName;//PDF ドキュメント 作者                        
        private string pdfSubject;//PDF ドキュメント 件名
        private string pdfApplication = productName;//PDF ドキュメント 作成アプリケーション名
        private string pdfProducer = productName;//PDF ドキュメント 作成ソフトウェア名
        private ImageType pdfImageType;//Imageの種類を指定
        private string[] pdfEmbedFonts;//PDF埋め込みフォント
        /// <summary>
        /// Passed to the View as both the horizontal and vertical DPI at each save.
        /// </summary>
        private int pdfQuality = 960;//画像 DPI設定
        private int pdfPatternQuality;//パターン DPI設定
        private bool isReplaceYenSign = true;//\記号を￥記号に変換するかの設定．
        private string pdfOwnerPassword;//PDFのオーナーパスワード
        private string pdfUserPassword;//PDFのユーザーパスワード
        /// <summary>
        /// Default encryption level when PdfEncryptionType is never set.
        /// </summary>
        private PdfEncryptionType pdfEncryptionType = PdfEncryptionType.RC4_128;//暗号化レベルを指定
        private PdfPermit pdfPermit;//ユーザ パスワードでドキュメントを開くユーザに認める権限
        private bool pdfIsRegacyFontStyle;
        private string[][] pdfEudcFiles; //外字ファイル名
        private bool applyPrintArea;//印刷エリアを反映するか指定
        private bool applyFormula;//Excel関数を看過するかを指定

        private Document document;//拡張子を自動認識して内部でxls,xlsxの変換を行うクラス
        /// <summary>
        /// Set only by the stream constructors; null means there is no temporary file to delete.
        /// </summary>
        private string workFileName;//Stream変換のテンポラリー名

        /// <summary>
        /// (-1, -1) is what Document receives when LimitCellPosition is never set.
        /// </summary>
        private Point limitCellPosition = new Point(-1, -1);

        /// <summary>
        /// Null unless set; handed to the View again at every save.
        /// </summary>
        List<CanvasImage> canvasImages;

        /// <summary>
        /// The core constructors set at most one of these two; SetViewData reads xlsCore first,
        /// then xlsxCore, and falls back to excelFileName only when both are null.
        /// </summary>
        private Xls.XlsCore xlsCore;
        private Xlsx.XlsxCore xlsxCore;

        //コンストラクタ
        public PdfCreator(string sourceName)
        {
            excelFileName = sourceName;
            // The file type comes from the extension of sourceName, through SetFileType.
            document = new Document("PdfCreator", StreamMode.Normal);
            view = new View();
            SetFileType();
        }
        public PdfCreator(string sourceName,StreamMode streamMode)
        {
            excelFileName = sourceName;
            document = new Document("PdfCreator", streamMode);
            view = new View();
            SetFileType();
        }
        /// <summary>
        /// The type is given explicitly here, so the extension of sourceName is not checked.
        /// </summary>
        public PdfCreator(string sourceName, StreamMode streamMode,ExcelFileType excelFileType)
        {
            excelFileName = sourceName;
            document = new Document("PdfCreator", streamMode);
            document.ExcelFileType = excelFileType;
            view = new View();
        }
        /// <summary>
        /// A stream has no extension to inspect, so the caller must supply the file type; the data
        /// is copied into a work file that is then read like a path.
        /// </summary>
        public PdfCreator(Stream sourceStream, ExcelFileType excelFileType)
        {
            document = new Document("PdfCreator", StreamMode.Normal);
            document.ExcelFileType = excelFileType;
            CreateWorkFile(sourceStream);
            view = new View();
        }
        public PdfCreator(Stream sourceStream, ExcelFileType excelFileType, StreamMode streamMode)
        {
            document = new Document("PdfCreator", streamMode);
            document.ExcelFileType = excelFileType;
            CreateWorkFile(sourceStream);
            view = new View();
        }

        /// <summary>
        /// excelFileName stays null here, and SetViewData never reads it because xlsCore is set.
        /// </summary>
        public PdfCreator(Xls.XlsCore xlsCore)
        {
            this.xlsCore = xlsCore;
            document = new Document("PdfCreator", StreamMode.Normal);
            document.ExcelFileType = ExcelFileType.xls;
            view = new View();
        }

        public PdfCreator(Xls.XlsCore xlsCore, StreamMode streamMode)
        {
            this.xlsCore = xlsCore;
            document = new Document("PdfCreator", streamMode);
            document.ExcelFileType = ExcelFileType.xls;
            view = new View();
        }

        public PdfCreator(Xlsx.XlsxCore xlsxCore)
        {
            this.xlsxCore = xlsxCore;
            document = new Document("PdfCreator", StreamMode.Normal);
            document.ExcelFileType = ExcelFileType.xlsx;
            view = new View();
        }

        public PdfCreator(Xlsx.XlsxCore xlsxCore, StreamMode streamMode)
        {
            this.xlsxCore = xlsxCore;
            document = new Document("PdfCreator", streamMode);
            document.ExcelFileType = ExcelFileType.xlsx;
            view = new View();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        /// <summary>
        /// The document is disposed before the work file is deleted; the disposed flag turns later
        /// calls into no-ops.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposed)
            {
                if (disposing)
                {
                    if (document != null)
                    {
                        document.Dispose();
                    }
                    DeleteWorkFile();
                }
                disposed = true;
            }
        }

        //プロパティ
        //ビューアクセス用
        public View View
        {
            get
            {
                return view;
            }
        }

        //対象Excelファイル名プロパティ
        public string ExcelFileName
        {
            set
            {
                // Deletes any work file made from a stream first, because excelFileName is about
                // to stop pointing at it.
                DeleteWorkFile();
                excelFileName = value;
                SetFileType();
            }
        }


        //傾斜補正を有効にするかどうか
        public bool DoubleMode
        {
            set
            {
                doubleMode = value;
            }
            get
            {
                return doubleMode;
            }
        }

        //PDF ドキュメント タイトル
        public string PdfTitle
        {
            set
            {
                pdfTitle = value;
            }
            get
            {
                return pdfTitle;
            }
        }

        //PDF ドキュメント 作者
        public string PdfAuthor
        {
            set
            {
                pdfAuthor = value;
            }
            get
            {
                return pdfAuthor;
            }
        }

        //PDF ドキュメント 件名
        public string PdfSubject
        {
            set
            {
                pdfSubject = value;
            }
            get
            {
                return pdfSubject;
            }
        }

        //PDF ドキュメント 作成アプリケーション名
        public string PdfApplication
        {
            set
            {
                pdfApplication = value;
            }
            get
            {
                return pdfApplication;
            }
        }

        //PDF ドキュメント 作成ソフトウェア名
        public string PdfProducer
        {
            set
            {
                pdfProducer = value;
            }
            get
            {
                return pdfProducer;
            }
        }

        //PDF用ImageType設定
        public ImageType PdfImageType
        {
            set
            {
                pdfImageType = value;
            }
            get
            {
                return pdfImageType;
            }
        }

        //PDF埋め込みフォント設定
        public string[] PdfEmbedFonts
        {
            get
            {
                return pdfEmbedFonts;
            }
            set
            {
                // Null is ignored and keeps the previous array; any other value is copied, so
                // later edits to the caller's array have no effect here.
                if (value != null)
                {
                    pdfEmbedFonts = new string[value.Length];
                    value.CopyTo(pdfEmbedFonts, 0);
                }
            }
        }

        //PDF用印刷時DPI設定
        public int PdfQuality
        {
            set
            {
                pdfQuality = value;
            }
            get
            {
                return pdfQuality;
            }
        }

        //PDF用印刷時パターンDPI設定
        public int PdfPatternQuality
        {
            set
            {
                pdfPatternQuality = value;
            }
            get
            {
                return pdfPatternQuality;
            }
        }

        public bool IsReplaceYenSign
        {
            set
            {
                isReplaceYenSign = value;
            }
        }

        //PDFのオーナーパスワード指定
        public string PdfOwnerPassword
        {
            set
            {
                pdfOwnerPassword = value;
            }
            get
            {
                return pdfOwnerPassword;
            }
        }

        //PDFのユーザーパスワードのパスワード指定
        public string PdfUserPassword
        {
            set
            {
                pdfUserPassword = value;
            }
            get
            {
                return pdfUserPassword;
            }
        }

        //PDFの暗号化レベル
        public PdfEncryptionType PdfEncryptionType
        {
            set
            {
                pdfEncryptionType = value;
            }
            get
            {
                return pdfEncryptionType;
            }
        }

        //ユーザパスワードを指定した場合に開くドキュメントの権限設定
        public PdfPermit PdfPermit
        {
            set
            {
                pdfPermit = value;
            }
            get
            {
                return pdfPermit;
            }
        }
        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool PdfIsRegacyFontStyle
        {
            set
            {
                pdfIsRegacyFontStyle = value;
            }
            get
            {
                return pdfIsRegacyFontStyle;
            }
        }

        //外字ファイルの指定を配列で行う
        public string[][] PdfEUDCFiles
        {
            set
            {
                if (value != null)
                {
                    // Only the outer array is copied; the inner string arrays are still the
                    // caller's objects.
                    pdfEudcFiles = new string[value.Length][];
                    value.CopyTo(pdfEudcFiles, 0);
                }
            }
        }

        //印刷エリアを反映するmoodを有効にするかどうか
        public bool ApplyPrintArea
        {
            set
            {
                applyPrintArea = value;
            }
        }

        /// <summary>
        /// Excel関数ベースで出力を行うかどうかを指定する
        /// </summary>
        public bool ApplyFormula
        {
            set
            {
                applyFormula = value;
            }
        }

        /// <summary>
        /// 出力を行う最終列、最終行を指定する領域を指定する。
        /// 本設定を行わない場合は、Excel任意のパラメータ（シートサイズやページ設定内容）などから、
        /// 最終列、最終行を自動的に計算して該当領域まで出力を行うが、
        /// 本設定を行った場合、出力を行う最終列、最終行を、指定した座標までで行う。
        /// </summary>
        public System.Drawing.Point LimitCellPosition
        {
            set {
                limitCellPosition = value;
            }
        }

        //描画用画像を設定する
        public List<CanvasImage> CanvasImages
        {
            set
            {
                // Clear empties the list object previously assigned, which the caller may still
                // hold and use.
                if (canvasImages != null)
                {
                    canvasImages.Clear();
                }
                canvasImages = value;
            }
        }


        //"Pdfの保存が一度でもされたか"を返す
        public bool IsPdfSaved
        {
            get
            {
                // Every constructor creates a View, so this is false only before any save has
                // succeeded.
                if (view == null) return false;
                return view.IsPdfSaved;
            }
        }

        //Pdfファイルの保存
        public ErrorNo SaveAs(string fileName)
        {
            // FileMode.Create creates or truncates the file before any conversion, so a save that
            // finds zero sheets leaves an empty file behind.
            FileStream fileStream;

            try
            {
                fileStream = new FileStream(fileName, FileMode.Create);
            }
            catch (ArgumentException)
            {
                // Raised by FileStream for malformed paths such as an empty string or invalid
                // characters.
                return ErrorNo.FilePathIncorrect;
            }
            catch
            {
                // Any other failure to open, such as a missing directory or denied access, is
                // reported as a creation failure.
                return ErrorNo.CreatePdfFailed;
            }

            // The using block closes the file once SavePDF returns, whatever the result.
            using (fileStream) return SavePDF(fileStream, false);
        }

        //Pdfファイルの保存
        public ErrorNo SaveAs(string fileName, bool delete)
        {
            FileStream fileStream;

            try
            {
                fileStream = new FileStream(fileName, FileMode.Create);
            }
            catch (ArgumentException)
            {
                return ErrorNo.FilePathIncorrect;
            }
            catch
            {
                return ErrorNo.CreatePdfFailed;
            }

            using (fileStream) return SavePDF(fileStream, delete);
        }

        //Pdfファイルの保存
        public ErrorNo SaveAs(Stream saveStream)
        {
            // The caller owns saveStream; it is written to but not closed here.
            return SavePDF(saveStream, false);
        }

        //Pdfファイルの保存
        public ErrorNo SaveAs(Stream saveStream, bool delete)
        {
            return SavePDF(saveStream, delete);
        }

        //PDF用SAVE
        private ErrorNo SavePDF(Stream saveStream, bool delete)
        {
            //Documentにデータセット
            document.DoubleMode = doubleMode;
            // All settings are copied again on every save, so property changes between two saves
            // take effect on the second one.
            document.PdfAuthor = pdfAuthor;
            document.PdfApplication = pdfApplication;
            document.PdfEmbedFonts = pdfEmbedFonts;
            document.PdfImageType = pdfImageType;
            document.PdfProducer = pdfProducer;
            document.PdfQuality = pdfQuality;
            document.PdfPatternQuality = pdfPatternQuality;
            document.PdfSubject = pdfSubject;
            document.PdfTitle = pdfTitle;
            document.PdfOwnerPassword = pdfOwnerPassword;
            document.PdfUserPassword = pdfUserPassword;
            document.PdfEncryptionType = pdfEncryptionType;
            document.PdfPermit = pdfPermit;
            document.PdfEUDCFiles = pdfEudcFiles;
            document.PdfIsReplaceYenSign = isReplaceYenSign;
            document.PdfIsRegacyFontStyle = pdfIsRegacyFontStyle;
            document.PdfApplyPrintArea = applyPrintArea;
            document.ApplyFormula = applyFormula;
            document.LimitCellPosition = limitCellPosition;
            document.PdfEUDCFiles = pdfEudcFiles;
            //Viewにデータセット
            view.SetDpi(PdfQuality, PdfQuality);
            view.Document = document;
            view.CanvasImages = canvasImages;

            // Sheets are loaded into the View only once, so later saves render the same pages
            // without reading the workbook again.
            if (!isSetViewData)
            {
                sheetCount = SetViewData(view);
            }
            isSetViewData = true;

            //PDF作成
            if (sheetCount == 0)
            {
                // With zero sheets nothing is written to saveStream and the work file is kept.
                return ErrorNo.CreatePdfFailed;
            }
            view.SavePdf(saveStream, sheetCount);

            //一時ファイルの削除
            DeleteWorkFile();

            return ErrorNo.Normal;
        }

        //SaveImage
        public ErrorNo SaveImage()
        {
            // Runs the same preparation as SavePDF but renders through view.SaveImage, which
            // receives only the sheet count and no output target.
            return SaveImage(false);
        }

        //SaveImage
        private ErrorNo SaveImage(bool delete)
        {
            //Documentにデータセット
            document.DoubleMode = doubleMode;
            document.PdfAuthor = pdfAuthor;
            document.PdfApplication = pdfApplication;
            document.PdfEmbedFonts = pdfEmbedFonts;
            document.PdfImageType = pdfImageType;
            document.PdfProducer = pdfProducer;
            document.PdfQuality = pdfQuality;
            document.PdfPatternQuality = pdfPatternQuality;
            document.PdfSubject = pdfSubject;
            document.PdfTitle = pdfTitle;
            document.PdfOwnerPassword = pdfOwnerPassword;
            document.PdfUserPassword = pdfUserPassword;
            document.PdfEncryptionType = pdfEncryptionType;
            document.PdfPermit = pdfPermit;
            document.PdfEUDCFiles = pdfEudcFiles;
            document.PdfIsReplaceYenSign = isReplaceYenSign;
            document.PdfIsRegacyFontStyle = pdfIsRegacyFontStyle;
            document.PdfApplyPrintArea = applyPrintArea;
            document.ApplyFormula = applyFormula;
            document.LimitCellPosition = limitCellPosition;
            document.PdfEUDCFiles = pdfEudcFiles;
            //Viewにデータセット
            view.SetDpi(PdfQuality, PdfQuality);
            view.Document = document;
            view.CanvasImages = canvasImages;

            if (!isSetViewData)
            {
                sheetCount = SetViewData(view);
            }
            isSetViewData = true;

            //画像作成
            if (sheetCount == 0)
            {
                // Image output reports a zero sheet count with the same CreatePdfFailed code as
                // PDF output.
                return ErrorNo.CreatePdfFailed;
            }
            view.SaveImage( sheetCount);

            //一時ファイルの削除
            DeleteWorkFile();

            return ErrorNo.Normal;
        }


        //Viewデータのセット
        private int SetViewData(View view)
        {
            // Returns the number of sheets loaded into document.ViewData. The document is closed
            // straight after loading, and the loop below still reads ViewData, so ViewData must
            // remain valid after Close.
            int sheetCount = xlsCore != null ? document.SetViewData(xlsCore.Book) : xlsxCore != null ? document.SetViewData(xlsxCore.Book) : document.SetViewData(excelFileName);
            document.Close();

            if (sheetCount == 0)
            {
                // An empty or unreadable workbook adds no View items.
                return 0;
            }

            // Starts null and is passed by reference through every MakeItem call, so page state
            // built for one sheet is carried into the next, in sheet order.
            List<PageData> pageData = null;

            for (int i = 0; i < sheetCount; i++)
            {
                // i is the zero-based sheet index, matching the position in ViewData.
                view.MakeItem(document.ViewData[i], i, ref pageData);
            }

            return sheetCount;
        }

        //Fileオープンの場合の操作の種類をセット
        private void SetFileType()
        {
            string ext;
            // GetExtension returns an empty string when there is no extension and null for a null
            // path; in both cases the comparison below fails and xlsx is chosen.
            ext = System.IO.Path.GetExtension(excelFileName);
            //XLSオープンの時は、XLSモード
            if (string.Compare(ext, ".xls",true) == 0)
            {
                // Case-insensitive, so "Book1.XLS" gives xls, while ".xlsm", ".csv" or no
                // extension all give xlsx.
                document.ExcelFileType = ExcelFileType.xls;
            }
            //それ以外の時はXLSXモードにする
            else
            {
                document.ExcelFileType = ExcelFileType.xlsx;
            }
        }

        //Streamデータ取り込み用テンポラリーファイルの作成
        private void CreateWorkFile(Stream sourceStream)
        {
            // A set Document.TemporaryPath takes priority; otherwise GetTempFileName creates an
            // empty file in the system temp folder.
            if (!string.IsNullOrEmpty(Document.TemporaryPath))
            {
                Tools.GetRandomFileName(Document.TemporaryPath, "", "tmp", out this.workFileName);
            }
            else
            {
                workFileName = Path.GetTempFileName();
            }
            //Streamの取り込み
            try
            {
                // The whole stream is copied from its start, so it must be seekable.
                sourceStream.Position = 0;

                FileStream fileStream;
                // FileMode.Create overwrites the empty file that GetTempFileName may already have
                // made.
                fileStream = new FileStream(workFileName, FileMode.Create);
                sourceStream.CopyTo(fileStream);
                fileStream.Close();
            }
            catch
            {
            }
            // 対象Excelファイルパス名にworkFileNameをセット
            excelFileName = workFileName;
        }

        //Streamデータ取り込み用テンポラリーファイルの削除
        private void DeleteWorkFile()
        {
            // Clearing the name after deleting means a second call, such as Dispose after a save,
            // does nothing; File.Delete does not throw when the file is already gone.
            if (!string.IsNullOrEmpty(workFileName))
            {
                //一時Fileの削除
                System.IO.File.Delete(workFileName);
                workFileName = null;
            }
        }

    }

    //描画する追加の画像リストクラス
    public class CanvasImage
    {
        /// <summary>
        /// A plain data holder passed as a list to the View at each save; all fields are public and
        /// nothing here checks them.
        /// </summary>
        public Type imageType;

        public byte[] imageBinary;
        public int x, y, sheetNo;
        //オフセット位置は内部で使用される為、描画に影響はありません。
        public int offsetX, offsetY, width, height;

        /// <summary>
        /// All fields start as null or zero until the caller fills them in.
        /// </summary>
        public CanvasImage()
        {

        }
    }
}
