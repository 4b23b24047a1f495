/*
 * Holds the shared enumerations: result codes, workbook format, stream mode, page image format,
 * PDF encryption level, and the permission flags View maps onto PDF security settings.
 */
using System;

namespace JalvoRia.ExcelCreator
{
    /// <summary>処理結果</summary>
    public enum ErrorNo
    {
        Normal,
        FilePathIncorrect,
        CreatePdfFailed,
    }

    /// <summary>Excel ファイルの形式</summary>
    public enum ExcelFileType
    {
        xls,
        xlsx,
    }

    /// <summary>ストリームモード</summary>
    public enum StreamMode
    {
        Normal,
    }

    /// <summary>ページイメージの画像形式</summary>
    public enum ImageType
    {
        Jpeg,
        Png,
    }

    /// <summary>PDF の暗号化レベル</summary>
    public enum PdfEncryptionType
    {
        /// <summary>
        /// NoneEncryption makes View skip encryption even when passwords are set.
        /// </summary>
        NoneEncryption,
        RC4_40,
        RC4_128,
    }

    /// <summary>ユーザ パスワードで開いたユーザに認める権限</summary>
    [Flags]
    public enum PdfPermit
    {
        /// <summary>
        /// The flags combine, so Print | Copy = 5 allows printing and copying.
        /// </summary>
        None = 0,
        Print = 1,
        Modify = 2,
        Copy = 4,
        Annotations = 8,
    }
}
