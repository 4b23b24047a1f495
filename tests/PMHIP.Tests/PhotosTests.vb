Imports System.IO
Imports PM_HIP
Imports Col = PM_HIP.FrmPhotos.eCol

''' <summary>
''' The photo ledger 写真台帳 as the main window's button opens it, on a building of its own.
''' </summary>
Public Class PhotosTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh building name per instance gives each test its own ledger folder.
    ''' </summary>
    Private ReadOnly _name As String = "写真" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly _folder As String

    Public Sub New()
        ' The ledger finds pictures here by bare file name, in the building's subfolder of SAVE
        ' under the configured save folder.
        _folder = Path.Combine(New clsConfig().Load.FolderInfo.SaveFolder, "SAVE", _name)
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_folder, True)
    End Sub

    ' A JPEG written now into dir (the ledger folder unless given), width w.
    Private Function Jpeg(name As String, w As Integer, Optional dir As String = Nothing, Optional time As Date = Nothing) As String
        Dim p = Path.Combine(If(dir, _folder), name)
        ' Height is three quarters of width, so 64 gives 64 by 48; the tests read back only the
        ' width.
        Using bmp As New Bitmap(w, w * 3 \ 4), fs As New FileStream(p, FileMode.Create)
            bmp.Save(fs, Imaging.ImageFormat.Jpeg)
        End Using
        ' Nothing keeps the write time the file got on creation; a given time lets the date sort
        ' order files.
        If time <> Nothing Then File.SetLastWriteTime(p, time)
        Return p
    End Function

    ''' <summary>
    ''' item is what the inspection filter matches; state and the two texts are what the merges
    ''' compare and join; every row starts ticked.
    ''' </summary>
    Private Shared Function P(item As Integer, state As Integer, file As String, Optional c1 As String = "", Optional c2 As String = "", Optional e As Boolean = False) As Photo
        Return New Photo(item, state, file, "", "", e, False, False, False, c1, c2, "", "", "", True, 0)
    End Function

    Private Function Main(typeB As Boolean, bui As String) As FrmMain
        Dim m As New FrmMain
        m.Show()
        If typeB Then m.rdoTypeB.Checked = True Else m.rdoTypeA.Checked = True
        m.txtTatemonoName.Text = _name
        m.cmbBui.SelectedItem = bui
        Return m
    End Function

    ' Clicks 写真台帳 and runs body on the ledger it shows modally, then closes it.
    Private Shared Sub Ledger(main As FrmMain, body As Action(Of FrmPhotos))
        ' btnPhotos shows the ledger modally, so PerformClick blocks; this timer fires inside that
        ' modal loop, runs body, and closes the form so the click can return.
        Dim err As Exception = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Stopped first so no second tick fires while body pumps messages.
                               t.Stop()
                               Dim f = Application.OpenForms.OfType(Of FrmPhotos)().Single()
                               Try
                                   Application.DoEvents()
                                   body(f)
                               Catch ex As Exception
                                   ' A throw in the timer handler would not reach the test, so
                                   ' failures are kept and rethrown after the click returns, with
                                   ' the original stack trace.
                                   err = ex
                               End Try
                               ' Closed even after a failure, otherwise the modal loop never ends.
                               f.Close()
                           End Sub
        t.Start()
        main.btnPhotos.PerformClick()
        t.Dispose()
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ' Answers the next file dialog with these files, typed into its file name box.
    Private Shared Sub PickFiles(ParamArray files() As String)
        ' Call this before the click that opens the dialog, because that click blocks; the timer
        ' waits for a modal form other than the ledger, then disposes itself, so it answers one
        ' dialog only.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso TypeOf x IsNot FrmPhotos)
                               If dlg Is Nothing Then Return
                               t.Dispose()
                               Dim box = Controls(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                               ' Each path is quoted and the quoted paths are joined by spaces, so
                               ' a and b become "a" "b", naming several files in one box.
                               box.Text = String.Join(" ", files.Select(Function(x) """" & x & """"))
                               dlg.AcceptButton.PerformClick()
                           End Sub
        t.Start()
    End Sub

    Private Shared Iterator Function Controls(c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each d In Controls(child)
                Yield d
            Next
        Next
    End Function

    Private Shared Function Files(list As List(Of Photo)) As String
        Return String.Join(",", list.Select(Function(x) x.FileName))
    End Function

    ''' <summary>
    ''' Calls the grid's protected OnCellClick on the row's 選択 cell, as a click would, flipping its
    ''' tick and the photo's SelPict.
    ''' </summary>
    Private Shared Sub Tick(f As FrmPhotos, row As Integer)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(f.GrdvPhoto, {New DataGridViewCellEventArgs(Col.選択, row)})
    End Sub

    Private Shared Sub SelectRow(f As FrmPhotos, row As Integer)
        f.GrdvPhoto.CurrentCell = f.GrdvPhoto.Rows(row).Cells(Col.黒板情報)
    End Sub

    <Fact>
    Public Sub OpenShowsThePartsItemsAndPicturesAndFilters()
        Jpeg("a.jpg", 64)
        Dim main = Me.Main(True, "【 ３ 】 床(構造)")
        ' lost.jpg is not in the folder, and B04's photo belongs to another part.
        main.Data.B03.Photos.AddRange({P(1, 0, "a.jpg"), P(2, 0, "lost.jpg"), P(2, 0, "a.jpg")})
        main.Data.B04.Photos.Add(P(3, 0, "a.jpg"))
        Ledger(main, Sub(f)
                         Assert.Equal(23, f.cmbSelBui.Items.Count)
                         Assert.Equal("【 ３ 】 床(構造)", f.cmbSelBui.Text)
                         ' The inspection list is fixed per part, not taken from the photos: part
                         ' 3 offers 1 to 3 though only 1 and 2 are used.
                         Assert.Equal({"全て", "1", "2", "3"}, f.cmbSelInsp.Items.Cast(Of String)())
                         Assert.Equal(3, f.GrdvPhoto.Rows.GetRowCount(DataGridViewElementStates.Visible))
                         f.GrdvPhoto.Refresh()
                         Assert.Equal(64, CType(f.GrdvPhoto.Rows(0).Cells(Col.写真).Value, Bitmap).Width)
                         ' The row whose file is missing shows the noimage resource.
                         Assert.Equal(PM_HIP.My.Resources.noimage.Size, CType(f.GrdvPhoto.Rows(1).Cells(Col.写真).Value, Bitmap).Size)

                         ' Inspection 2 hides row 0 (item 1) and keeps rows 1 and 2 visible.
                         f.cmbSelInsp.SelectedIndex = 2
                         Assert.Equal({False, True, True}, f.GrdvPhoto.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible))

                         ' Changing part resets the filter to 全て and reloads only that part's
                         ' photos.
                         f.cmbSelBui.SelectedItem = "【 ４ 】 柱及び梁(構造)"
                         Assert.Equal(0, f.cmbSelInsp.SelectedIndex)
                         Assert.Equal(5, f.cmbSelInsp.Items.Count)
                         Assert.Equal(1, f.GrdvPhoto.Rows.Count)
                         Assert.True(f.GrdvPhoto.Rows(0).Visible)
                         ' The tick writes through to B04, while part 3's list keeps all three
                         ' photos.
                         Tick(f, 0)
                         Assert.False(main.Data.B04.Photos(0).SelPict)
                         Assert.Equal(3, main.Data.B03.Photos.Count)
                     End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub AddPhotoCopiesTheFilesAndStoresTickedRows()
        Dim src = Path.Combine(_folder, "src")
        Directory.CreateDirectory(src)
        ' Small files are copied within one millisecond of each other, and each keeps its own name.
        Dim files = {Jpeg("1.jpg", 1600, src), Jpeg("2.jpg", 48, src)}.Concat(Enumerable.Range(3, 10).Select(Function(i) Jpeg(i & ".jpg", 8, src))).ToArray()
        Dim main = Me.Main(False, "【 ６ 】 内壁(構造)")
        Ledger(main, Sub(f)
                         ' Every photo added under inspection 3 is stored with Check 3.
                         f.cmbSelInsp.SelectedIndex = 3
                         PickFiles(files)
                         f.btnAddPhoto.PerformClick()
                         ' Rows follow the picked order, so row 1 holds 2.jpg, 48 wide.
                         Assert.Equal(12, f.GrdvPhoto.Rows.Count)
                         Assert.Equal(48, CType(f.GrdvPhoto.Rows(1).Cells(Col.写真).Value, Bitmap).Width)
                     End Sub)
        Dim stored = main.Data.A06.Photos
        Assert.Equal(12, stored.Select(Function(x) x.FileName).Distinct().Count())
        Assert.All(stored, Sub(x)
                               Assert.Matches("^UserAddPhotos\\PHOTO_\d{17}\.jpg$", x.FileName)
                               ' The backslash in the stored relative name becomes a slash so the
                               ' check works with either separator.
                               Assert.True(File.Exists(Path.Combine(_folder, x.FileName.Replace("\", "/"))))
                               Assert.True(x.SelPict)
                               Assert.Equal(3, x.Check)
                           End Sub)
        ' Reopening shows the same twelve rows, so the additions live in main.Data.
        Ledger(main, Sub(f) Assert.Equal(12, f.GrdvPhoto.Rows.Count))
        main.Close()
    End Sub

    <Fact>
    Public Sub MoveSortAndDeleteAreStored()
        Jpeg("old.jpg", 32, time:=#1/1/2020#)
        Jpeg("new.jpg", 32, time:=#1/1/2022#)
        Jpeg("mid.jpg", 32, time:=#1/1/2021#)
        Dim main = Me.Main(True, "【 ７ 】 内壁(構造)")
        main.Data.B07.Photos.AddRange({P(1, 0, "new.jpg"), P(1, 0, "old.jpg"), P(2, 0, "mid.jpg")})
        Ledger(main, Sub(f)
                         Assert.Same(f.ContextMenuGrdvPhoto, f.GrdvPhoto.ContextMenuStrip)
                         ' old.jpg moves above new.jpg, the selection follows it, and moving down
                         ' restores the order; each step is stored at once.
                         SelectRow(f, 1)
                         f.btnMoveUp.PerformClick()
                         Assert.Equal("old.jpg,new.jpg,mid.jpg", Files(main.Data.B07.Photos))
                         f.btnMoveDown.PerformClick()
                         Assert.Equal("new.jpg,old.jpg,mid.jpg", Files(main.Data.B07.Photos))
                         ' The date sort ignores items, putting mid.jpg from item 2 between the
                         ' item 1 files.
                         f.btnSortDatetime.PerformClick()
                         Assert.Equal("old.jpg,mid.jpg,new.jpg", Files(main.Data.B07.Photos))
                         SelectRow(f, 1)
                         f.削除ToolStripMenuItem.PerformClick()
                         Assert.Equal("old.jpg,new.jpg", Files(main.Data.B07.Photos))
                         Assert.Equal(2, f.GrdvPhoto.Rows.Count)
                     End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub RefusalsShowTheirMessageAndChangeNothing()
        Dim main = Me.Main(False, "【 ２ 】 床(構造)")
        main.Data.A02.Photos.AddRange({P(1, 0, "a.jpg"), P(1, 0, "b.jpg")})
        Ledger(main, Sub(f)
                         ' The ledger is spared; each box a refused action opens is closed and its
                         ' text kept in order.
                         Using closer As New ModalCloser(f)
                             ' No inspection is chosen, so adding is refused before any file
                             ' dialog opens.
                             f.btnAddPhoto.PerformClick()
                             SelectRow(f, 0)
                             f.btnMoveUp.PerformClick()
                             SelectRow(f, 1)
                             f.btnMoveDown.PerformClick()
                             f.GrdvPhoto.ClearSelection()
                             f.btnMoveUp.PerformClick()
                             f.削除ToolStripMenuItem.PerformClick()
                             Assert.Equal(5, closer.Closed.Count)
                             Assert.Contains("調査項目を選択してください。", closer.Closed(0))
                             Assert.Contains("先頭行を含む移動は行えません。", closer.Closed(1))
                             Assert.Contains("最終行を含む移動は行えません。", closer.Closed(2))
                             Assert.Contains("対象とするセル、又は行が選択されていません。", closer.Closed(3))
                             ' Delete asks first in a box titled 削除; closing it without confirming
                             ' deletes nothing.
                             Assert.StartsWith("削除:", closer.Closed(4))
                         End Using
                     End Sub)
        Assert.Equal("a.jpg,b.jpg", Files(main.Data.A02.Photos))
        main.Close()
    End Sub

    <Fact>
    Public Sub MergeWritesTheTickedVisibleRowsIntoThePartRecord()
        Dim main = Me.Main(False, "【 １ 】 基礎(構造)")
        ' Items 1, 1, 2; states 1, 2, 3; texts 北/1, 南/2, 東/3.
        main.Data.A01.Photos.AddRange({P(1, 1, "a.jpg", "北", "1"), P(1, 2, "b.jpg", "南", "2"), P(2, 3, "c.jpg", "東", "3")})
        Ledger(main, Sub(f)
                         ' Merging is off while the filter shows every inspection.
                         Assert.False(f.btnAll.Enabled)
                         f.cmbSelInsp.SelectedIndex = 1
                         Assert.True(f.btnAll.Enabled And f.btnMax.Enabled)
                         ' All takes the largest ticked visible state, 2, and joins each text with
                         ' " , " in grid order.
                         f.btnAll.PerformClick()
                         Assert.Equal({2, "北 , 南", "1 , 2"}, New Object() {main.Data.A01.Check2, main.Data.A01.Check2_a, main.Data.A01.Check2_b})

                         Tick(f, 1)
                         Assert.False(main.Data.A01.Photos(1).SelPict)
                         ' Only row 0 stays ticked, so Max writes its state 1 and its texts.
                         f.btnMax.PerformClick()
                         Assert.Equal({1, "北", "1"}, New Object() {main.Data.A01.Check2, main.Data.A01.Check2_a, main.Data.A01.Check2_b})

                         ' No ticked row is visible under inspection 2, so Max is disabled.
                         Tick(f, 0)
                         Tick(f, 2)
                         f.cmbSelInsp.SelectedIndex = 2
                         Assert.False(f.btnMax.Enabled)
                     End Sub)
        Assert.Equal(0, main.Data.A01.Check3)
        main.Close()
    End Sub

    <Fact>
    Public Sub TypeAFloorMaxKeepsTheTextOfTheLargestValue()
        Dim main = Me.Main(False, "【 ２ 】 床(構造)")
        main.Data.A02.Photos.AddRange({P(2, 1, "a.jpg", "ひび", "2"), P(2, 2, "b.jpg", "欠損", "1")})
        Ledger(main, Sub(f)
                         f.cmbSelInsp.SelectedIndex = 2
                         ' For this part Max compares the second texts: row a's 2 beats row b's 1,
                         ' so Check2 is 2 with row a's text ひび, though row b has the larger state.
                         f.btnMax.PerformClick()
                         Assert.Equal({2, "ひび", "2"}, New Object() {main.Data.A02.Check2, main.Data.A02.Check2_a, main.Data.A02.Check2_b})
                         f.btnAll.PerformClick()
                         Assert.Equal({"ひび , 欠損", "2 , 1"}, {main.Data.A02.Check2_a, main.Data.A02.Check2_b})
                     End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub TypeBFoundationTakesLargestValuesAndAnyDirection()
        Dim main = Me.Main(True, "【 １ 】 基礎(構造)")
        main.Data.B01.Photos.AddRange({P(3, 1, "a.jpg", "3", "1", e:=True), P(3, 0, "b.jpg", "2", "4")})
        Ledger(main, Sub(f)
                         f.cmbSelInsp.SelectedIndex = 3
                         f.btnAll.PerformClick()
                         ' Each field takes its own largest across rows: state 1 and first text 3
                         ' from row a, second text 4 from row b; any row with e sets E.
                         Assert.Equal({1, 3, 4}, {main.Data.B01.Check4, main.Data.B01.Check4_b, main.Data.B01.Check4_c})
                         Assert.True(main.Data.B01.Check4_a_E)
                         Assert.False(main.Data.B01.Check4_a_W)
                     End Sub)
        main.Close()
    End Sub

End Class
