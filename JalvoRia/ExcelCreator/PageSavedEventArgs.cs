/*
 * Event argument types for per-page progress while output is being written. One type is for PDF
 * pages; the other is for images and also carries the rendered page image. Page number and total
 * are fixed at construction, and Stop is the only writable member, so a handler sets it to ask the
 * code raising the event to halt. Whether and when Stop is read depends on that code.
 */
using System;
using System.Drawing;

namespace JalvoRia.ExcelCreator
{
    //PDF作成中の進捗報告に使われるイベントの引数に使われます。
    //保存が完了したページ数、総ページ数、中断フラグが含まれます。
    //PDF作業中に作成を中止する場合、中断フラグのStopをtrueにして下さい。
    //PDFに保存済みのページ数を知るためのイベントです。
    public class PDFPageSavedEventArgs : EventArgs
    {
        readonly int pageNumber;
        readonly int totalPage;
        /// <summary>
        /// Starts false; only a handler sets it.
        /// </summary>
        bool stop;
        public PDFPageSavedEventArgs(int pageNumber,int totalPage)
        {
            this.pageNumber = pageNumber;
            this.totalPage = totalPage;
        }



        public int PageNumber
        { get { return pageNumber; } }
        public int TotalPage
        { get { return totalPage; } }
        public bool Stop
        { 
            get { return stop; }
            set { stop = value; }
        }

    }

    //Image作成中の進捗報告に使われるイベントの引数にImageが使われています。
    //保存が完了したページ数、総ページ数、中止フラグ、作成されたImageデータが含まれます。
    //Image作成中に作成を中止する場合、中断フラグのStopをtrueにして下さい。
    //Image用のイベントです。
    public class ImagePageSavedEventArgs : EventArgs
    {
        readonly int pageNumber;
        readonly int totalPage;
        bool stop;
        /// <summary>
        /// Holds the reference it is given; this class never disposes it.
        /// </summary>
        Image image;
        public ImagePageSavedEventArgs(int pageNumber, int totalPage, Image image)
        {
            this.pageNumber = pageNumber;
            this.totalPage = totalPage;
            this.image = image;
        }

        public int PageNumber
        { get { return pageNumber; } }
        public int TotalPage
        { get { return totalPage; } }
        public bool Stop
        { 
                get { return stop; }
                set { stop = value; }
        }
        public Image Image
        { 
                get { return image; }
        }
    }

}
