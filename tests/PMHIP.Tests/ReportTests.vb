Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports PM_HIP

''' <summary>
''' 報告書作成 (type B report workbook) as the main window's button writes it, on a building of its own.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh building name per instance keeps each test's save folder apart; nothing creates it
    ''' up front, so a test can check that no folder appeared.
    ''' </summary>
    Private ReadOnly _name As String = "報告" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly _folder As String = Path.Combine(New clsConfig().Load.FolderInfo.SaveFolder, "SAVE", _name)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Guarded because the refused-report tests leave no folder.
        If Directory.Exists(_folder) Then Directory.Delete(_folder, True)
    End Sub

    Private Function Start(typeB As Boolean) As FrmMain
        Dim m As New FrmMain
        m.Show()
        If typeB Then m.rdoTypeB.Checked = True Else m.rdoTypeA.Checked = True
        m.txtTatemonoName.Text = _name
        Return m
    End Function

    ''' <summary>
    ''' Creates the folder on demand and writes a 400 by 300 JPEG; the report cell shows data, a
    ''' line break, then input.
    ''' </summary>
    Private Function Photo(file As String, data As String, input As String) As Photo
        Directory.CreateDirectory(_folder)
        Using bmp As New Bitmap(400, 300), fs As New FileStream(Path.Combine(_folder, file), FileMode.Create)
            bmp.Save(fs, Imaging.ImageFormat.Jpeg)
        End Using
        Return New Photo(1, 0, file, input, data, False, False, False, False, "", "", "", "", "", True, 0)
    End Function

    ' Where the template holds a marker: the written book keeps the template's cells in place.
    Private Shared Function Marker(template As IWorkbook, sheet As String, name As String) As ICell
        ' Returns the first template cell whose text is the marker, or Nothing if there is none.
        For Each row As IRow In template.GetSheet(sheet)
            For Each c As ICell In row.Cells
                If c.ToString() = name Then Return c
            Next
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub TypeBReportHoldsResultsStrikesAndOnePhotoSheetPerPart()
        Dim main = Start(True)
        main.cmbBui.SelectedItem = "【２１】 調査時の状況"
        ' The B21 screen's controls are set directly, and the report reads them.
        Dim screen = CType(main.tgFrmList("【２１】 調査時の状況"), cldTypeB21)
        screen.Check1_2.Checked = True
        screen.Check1_a1.Text = "北面"
        main.Data.Info.CreateDate = "2024/05/01"
        main.Data.B01.Result = 2
        main.Data.B10.Result = 1
        main.Data.B01.Photos.Add(Photo("b01.jpg", "基礎", "ひび"))
        ' A photo gone from the folder keeps its row and comment, without a picture.
        main.Data.B01.Photos.Add(Photo("gone.jpg", "", "なし"))
        File.Delete(Path.Combine(_folder, "gone.jpg"))
        ' b21a has no text at all and b21b only input, giving two rows and two pictures on the B21
        ' sheet.
        main.Data.B21.Photos.Add(Photo("b21a.jpg", "", ""))
        main.Data.B21.Photos.Add(Photo("b21b.jpg", "", "2枚目"))

        Using closer As New ModalCloser(main)
            ' The closer dismisses the success box; preview then writes a PDF with the workbook's
            ' name.
            main.btnReport.PerformClick()
            Assert.Contains(closer.Closed, Function(t) t.Contains("報告書を作成しました"))
            main.btnPreview.PerformClick()
        End Using
        main.Close()
        ' The preview's PDF: A4 portrait, each sheet one page wide.
        Dim pdf = PdfSharp.Pdf.IO.PdfReader.Open(Path.ChangeExtension(main.ReportFile, ".pdf"), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
        ' Twenty pages, matching the twenty sheets checked below.
        Assert.Equal(20, pdf.PageCount)
        Assert.All(pdf.Pages.Cast(Of PdfSharp.Pdf.PdfPage)(), Sub(pg) Assert.Equal(595, CInt(pg.Width.Point)))
        ' The workbook is named after the building, inside its folder.
        Assert.Equal(Path.Combine(_folder, _name & ".xlsx"), Path.GetFullPath(main.ReportFile))
        ' A thum_ file is left beside placed photos, checked here for b21b.jpg.
        Assert.True(File.Exists(Path.Combine(_folder, "thum_b21b.jpg")))

        Dim template, book As IWorkbook
        ' The template is read from beside the test binaries only to find where the markers sat.
        Using fs = File.OpenRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Template", "TypeB.xlsx"))
            template = WorkbookFactory.Create(fs)
        End Using
        Using fs = File.OpenRead(main.ReportFile)
            book = WorkbookFactory.Create(fs)
        End Using
        ' Because markers are replaced in place, a marker's row and column in the template locate
        ' its value in the written book.
        Dim at = Function(sheet As String, name As String) As ICell
                     Dim m = Marker(template, sheet, name)
                     Return book.GetSheet(sheet).GetRow(m.RowIndex).GetCell(m.ColumnIndex)
                 End Function

        ' The template photo sheet gives way to one copy per part with photos, in its place.
        Dim names = Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetName(i)).ToList()
        Assert.Equal(20, names.Count)
        ' Only B01 and B21 have photos, so exactly two photo sheets follow 第17面.
        Assert.Equal({"第17面", "現況写真1", "現況写真2"}, names.Skip(17))

        ' The stored slash-separated date is written with 年, 月 and 日.
        Assert.Equal("2024年5月1日", at("重要事項説明用", "**CreateDate").ToString())
        ' B01's result 2 ticks its second box with ■.
        Assert.Equal("■", at("重要事項説明用", "**ResultB01_2").ToString())
        ' B10 needing repair fails the overall judgment on both sheets.
        Assert.Equal("■", at("重要事項説明用", "**Judgment_1").ToString())
        Assert.Equal("■", at("第2面", "**Judgment_1").ToString())
        Assert.Equal("■", at("第16面", "**B21_Check1_2").ToString())
        Assert.Equal("北面", at("第16面", "**B21_Check1_a1").ToString())

        ' A part without a result is struck out from its _DL cell, 60 columns long; B01 has one.
        Dim dl = at("重要事項説明用", "**ResultB02_DL")
        Assert.Equal(BorderStyle.Double, dl.CellStyle.BorderBottom)
        Assert.Equal(BorderStyle.Double, dl.Row.GetCell(dl.ColumnIndex + 59).CellStyle.BorderBottom)
        Assert.Equal(BorderStyle.None, at("重要事項説明用", "**ResultB01_DL").CellStyle.BorderBottom)

        ' No marker is left in the book.
        For Each sheet As ISheet In Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetAt(i))
            For Each row As IRow In sheet
                Assert.DoesNotContain(row.Cells, Function(c) c.ToString().StartsWith("**"))
            Next
        Next

        Dim p1 = book.GetSheet("現況写真1"), p2 = book.GetSheet("現況写真2")
        ' Row 2 holds the part title; each later row is one photo, with its text in column 2.
        Assert.Equal("【 １ 】 基礎(構造)", p1.GetRow(2).GetCell(0).ToString())
        Assert.Equal("基礎" & vbLf & "ひび", p1.GetRow(3).GetCell(2).ToString())
        ' gone.jpg had empty data, so its text starts with the line break.
        Assert.Equal(vbLf & "なし", p1.GetRow(4).GetCell(2).ToString())
        Assert.Equal("【２１】 調査時の状況", p2.GetRow(2).GetCell(0).ToString())
        ' Column 0 numbers photos within the part, so b21b is 2.
        Assert.Equal("2", p2.GetRow(4).GetCell(0).ToString())
        Assert.Equal(p2.GetRow(3).Height, p2.GetRow(5).Height)
        ' Pictures are drawing shapes: B01 has one since gone.jpg has no file, and B21 has two.
        Assert.Equal(1, CType(p1, XSSFSheet).GetDrawingPatriarch().GetShapes().Count)
        Assert.Equal(2, CType(p2, XSSFSheet).GetDrawingPatriarch().GetShapes().Count)
    End Sub

    <Fact>
    Public Sub BlankNameWritesNoReportAndKeepsTheWindow()
        Dim main = Start(True)
        ' Only spaces counts as blank.
        main.txtTatemonoName.Text = "  "
        Using closer As New ModalCloser(main)
            main.btnReport.PerformClick()
            Assert.Contains(closer.Closed, Function(t) t.Contains("建物名称を入力してください"))
        End Using
        ' The refusal leaves the main window open and sets no ReportFile.
        Assert.True(main.Visible)
        main.Close()
        Assert.Null(main.ReportFile)
    End Sub

    <Fact>
    Public Sub TypeAWritesNoReport()
        Dim main = Start(False)
        Using closer As New ModalCloser(main)
            main.btnReport.PerformClick()
            ' Type A is refused before anything is written, not even the building folder.
            Assert.Contains(closer.Closed, Function(t) t.Contains("タイプB(共同住宅)のみ"))
        End Using
        main.Close()
        Assert.Null(main.ReportFile)
        Assert.False(Directory.Exists(_folder))
    End Sub

End Class
