/*
 * Collects PDF output settings for a Creator through a small facade. Each property setter writes
 * its value straight into a matching property on the parent passed to the constructor. PdfOption
 * keeps no copies of these values. Every property except ReCalcValue is write-only, so callers
 * cannot read settings back through this class. Because the values live on the parent, two
 * PdfOption objects built over the same Creator share and overwrite the same settings.
 */
namespace JalvoRia.ExcelCreator
{
    public class PdfOption
    {
        // 親カスタムコンポーネントのインスタンス
        private Creator parentComponent;

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        /// <param name="parent">親カスタムコンポーネントのインスタンス</param>
        public PdfOption(Creator parent)
        {
            // The parent is stored without a null check, so with a null parent every setter and
            // the ReCalcValue getter throw NullReferenceException.
            this.parentComponent = parent;
        }

        /// <summary>タイトル</summary>
        public string Title
        {
            set
            {
                // The value is passed through unchanged and is not checked for null or empty.
                // Reading the title back has to go through the parent, because this property has
                // no getter.
                parentComponent.PdfTitle = value;
            }
        }

        /// <summary>制作者</summary>
        public string Author
        {
            set
            {
                parentComponent.PdfAuthor = value;
            }
        }

        /// <summary>テーマ</summary>
        public string Subject
        {
            set
            {
                parentComponent.PdfSubject = value;
            }
        }

        /// <summary>アプリケーション</summary>
        public string Application
        {
            set
            {
                parentComponent.PdfApplication = value;
            }
        }

        /// <summary>プロデューサー</summary>
        public string Producer
        {
            set
            {
                parentComponent.PdfProducer = value;
            }
        }

        /// <summary>3次元標準の場合のイメージの画像形式を指定</summary>
        public ImageType ImageType
        {
            set
            {
                parentComponent.PdfImageType = value;
            }
        }

        /// <summary>埋め込みフォント群</summary>
        public string[] EmbedFonts
        {
            set
            {
                // The array reference is forwarded as given, and null or empty arrays are not
                // rejected here.
                parentComponent.PdfEmbedFonts = value;
            }
        }

        /// <summary>アンチエイリアスの品質 (0-5, default=3)</summary>
        public int Quality
        {
            set
            {
                // No clamping happens here: a value outside the documented 0-5 range, such as 9,
                // reaches the parent unchanged.
                parentComponent.PdfQuality = value;
            }
        }

        /// <summary>パターン変換時のアンチエイリアスの画質 (2-8, default=5)</summary>
        public int PatternQuality
        {
            set
            {
                // As with Quality, there is no range check, so a value of 1 or 10 goes to the
                // parent as is.
                parentComponent.PdfPatternQuality = value;
            }
        }

        /// <summary>￥記号置換機能 : ex) \ (xFF5C) -> | (x007C)</summary>
        [System.ComponentModel.Browsable(false)]
        public bool IsReplaceYenSign
        {
            set
            {
                parentComponent.PdfIsReplaceYenSign = value;
            }
        }

        /// <summary>オーナーパスワード</summary>
        public string OwnerPassword
        {
            set
            {
                // Passwords are forwarded as plain strings without validation. EncryptionType and
                // Permit are set separately, and the order of these assignments does not matter
                // here.
                parentComponent.PdfOwnerPassword = value;
            }
        }

        /// <summary>ユーザーパスワード</summary>
        public string UserPassword
        {
            set
            {
                parentComponent.PdfUserPassword = value;
            }
        }

        /// <summary>暗号化タイプ</summary>
        public PdfEncryptionType EncryptionType
        {
            set
            {
                parentComponent.PdfEncryptionType = value;
            }
        }

        /// <summary>権限(NoneEncryption以外にて有効)</summary>
        public PdfPermit Permit
        {
            set
            {
                parentComponent.PdfPermit = value;
            }
        }

        /// <summary>EUDCファイルのファイルパスリスト</summary>
        public string[][] EUDCFiles
        {
            set
            {
                // The jagged array is forwarded as given, and its inner arrays are not checked for
                // null or length here.
                parentComponent.PdfEUDCFiles = value;
            }
        }

        /// <summary>Acrobat7 新フォントスタイル指定</summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public bool IsRegacyFontStyle
        {
            set
            {
                // The attribute above hides this property from IntelliSense, but code can still
                // assign it.
                parentComponent.PdfIsRegacyFontStyle = value;
            }
        }

        /// <summary>印刷範囲を考慮するかどうか</summary>
        public bool ApplyPrintArea
        {
            set
            {
                // Unlike the other properties, this one targets the parent's ApplyPrintArea rather
                // than a Pdf-prefixed property.
                parentComponent.ApplyPrintArea = value;
            }
        }

        /// <summary>Stream Mode (default=MemoryDraft)</summary>
        [System.ComponentModel.Browsable(false)]
        public StreamMode StreamMode
        {
            set
            {
                // Browsable(false) keeps this property out of designer property grids, but code
                // can still set it.
                parentComponent.PdfStreamMode = value;
            }
        }

        /// <summary>数式桁あふれを2回計算して再計算するかどうかを指定する</summary>
        public bool ReCalcValue
        {
            // This is the only getter in the class. It reads the live value from the parent, so it
            // also reflects changes made directly on the Creator.
            get
            {
                return parentComponent.PdfReCalcValue;
            }
            set
            {
                parentComponent.PdfReCalcValue = value;
            }
        }
    }
}
