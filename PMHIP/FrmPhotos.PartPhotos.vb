Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' setPhotos の逆: 部位の写真リストを返す(該当する部位が無ければ Nothing)
    ''' </summary>
    Private Function getPhotos(ByVal pBui As String) As List(Of Photo)

        ' The section is chosen first by the input type and then by the exact label text,
        ' including full-width digits and spaces, so a label that differs by one character finds
        ' no match. Both types share the "基本情報" label, and it returns the same Info list.
        Select Case _Type
            Case clsConst.InputType.A
                Select Case pBui
                    Case "基本情報" : Return _Data.Info.Photos
                    Case "【 １ 】 基礎(構造)" : Return _Data.A01.Photos
                    Case "【 ２ 】 床(構造)" : Return _Data.A02.Photos
                    Case "【 ３ 】 柱及び梁(構造)" : Return _Data.A03.Photos
                    Case "【 ４ 】 外壁１(構造)" : Return _Data.A04_1.Photos
                    Case "【 ４ 】 外壁２(構造)" : Return _Data.A04_2.Photos
                    Case "【 ５ 】 バルコニー(及び共用廊下)(構造)" : Return _Data.A05.Photos
                    Case "【 ６ 】 内壁(構造)" : Return _Data.A06.Photos
                    Case "【 ７ 】 天井(構造)" : Return _Data.A07.Photos
                    Case "【 ８ 】 コンクリート圧縮強度(構造)" : Return _Data.A08.Photos
                    Case "【 ９ 】 鉄筋探査(構造)" : Return _Data.A09.Photos
                    Case "【１０】 外壁(雨水)" : Return _Data.A10.Photos
                    Case "【１１】 内壁(雨水)" : Return _Data.A11.Photos
                    Case "【１２】 天井(雨水)" : Return _Data.A12.Photos
                    Case "【１３】 屋根(雨水)" : Return _Data.A13.Photos
                    Case "【１４】 耐震性に関する書類の確認" : Return _Data.A14.Photos
                    Case "【１５】 調査時の状況" : Return _Data.A15.Photos
                    Case "【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】" : Return _Data.A16.Photos
                    Case "【１７】 オプション給排水設備・電気設備・ガス設備" : Return _Data.A17.Photos
                End Select

            ' Type B uses its own numbering and labels. Label text shared with type A can point to
            ' a different section: "【 ３ 】" is B03 here but A03 under type A.
            Case clsConst.InputType.B
                Select Case pBui
                    Case "基本情報" : Return _Data.Info.Photos
                    Case "【 １ 】 基礎(構造)" : Return _Data.B01.Photos
                    Case "【 ２ 】 土台・床組(構造)" : Return _Data.B02.Photos
                    Case "【 ３ 】 床(構造)" : Return _Data.B03.Photos
                    Case "【 ４ 】 柱及び梁(構造)" : Return _Data.B04.Photos
                    Case "【 ５ 】 外壁及び軒裏(構造)" : Return _Data.B05.Photos
                    Case "【 ６ 】 バルコニー(構造)" : Return _Data.B06.Photos
                    Case "【 ７ 】 内壁(構造)" : Return _Data.B07.Photos
                    Case "【 ８ 】 天井(構造)" : Return _Data.B08.Photos
                    Case "【 ９ 】 小屋組(下屋部分を含む)(構造)" : Return _Data.B09.Photos
                    Case "【１０】 蟻害・腐朽等(構造)" : Return _Data.B10.Photos
                    Case "【１１】 鉄筋探査(構造)" : Return _Data.B11.Photos
                    Case "【１２】 コンクリート圧縮強度(構造)" : Return _Data.B12.Photos
                    Case "【１３】 外壁(雨水)" : Return _Data.B13.Photos
                    Case "【１４】 軒裏(雨水)" : Return _Data.B14.Photos
                    Case "【１５】 バルコニー(及び共用廊下)(雨水)" : Return _Data.B15.Photos
                    Case "【１６】 内壁(雨水)" : Return _Data.B16.Photos
                    Case "【１７】 天井(雨水)" : Return _Data.B17.Photos
                    Case "【１８】 小屋組(雨水)" : Return _Data.B18.Photos
                    Case "【１９】 屋根(雨水)" : Return _Data.B19.Photos
                    Case "【２０】 耐震性に関する書類の確認" : Return _Data.B20.Photos
                    Case "【２１】 調査時の状況" : Return _Data.B21.Photos
                    Case "【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】" : Return _Data.B22.Photos
                    Case "【２３】 オプション給排水設備・電気設備・ガス設備" : Return _Data.B23.Photos
                End Select
        End Select

        ' This is reached when the type is neither A nor B or the label matches no case, so
        ' callers must handle Nothing before using the list.
        Return Nothing
    End Function

    ''' <summary>
    ''' 調査項目コンボボックス(cmbSelInsp): [全て] と、選択中の部位の調査項目№
    ''' (ResetValue / btnMax_Click が扱う項目)
    ''' </summary>
    Private Sub CreateSelInsp()
        ' mCount is how many item numbers the current section offers. It stays 0 for any label not
        ' listed below, such as "基本情報" or type A's "【１４】", which leaves only "全て" in the combo.
        Dim mCount As Integer = 0

        Select Case _Type
            Case clsConst.InputType.A
                Select Case Bui
                    ' Several sections that have the same number of items share one case. Moving a
                    ' label to another group changes which numbers can be picked for it.
                    Case "【 １ 】 基礎(構造)", "【 ４ 】 外壁１(構造)", "【 ４ 】 外壁２(構造)", "【 ６ 】 内壁(構造)", _
                         "【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                        mCount = 5
                    Case "【 ２ 】 床(構造)", "【 ３ 】 柱及び梁(構造)", "【１０】 外壁(雨水)", "【１５】 調査時の状況", _
                         "【１７】 オプション給排水設備・電気設備・ガス設備"
                        mCount = 2
                    Case "【 ５ 】 バルコニー(及び共用廊下)(構造)", "【１１】 内壁(雨水)", "【１２】 天井(雨水)", "【１３】 屋根(雨水)"
                        mCount = 1
                    Case "【 ７ 】 天井(構造)"
                        mCount = 3
                    Case "【 ８ 】 コンクリート圧縮強度(構造)"
                        mCount = 8
                    Case "【 ９ 】 鉄筋探査(構造)"
                        mCount = 6
                End Select

            Case clsConst.InputType.B
                Select Case Bui
                    Case "【 １ 】 基礎(構造)", "【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                        mCount = 5
                    Case "【 ２ 】 土台・床組(構造)", "【 ６ 】 バルコニー(構造)", "【 ８ 】 天井(構造)", "【 ９ 】 小屋組(下屋部分を含む)(構造)", _
                         "【１５】 バルコニー(及び共用廊下)(雨水)", "【１６】 内壁(雨水)", "【１７】 天井(雨水)", "【１８】 小屋組(雨水)"
                        mCount = 1
                    Case "【 ３ 】 床(構造)"
                        mCount = 3
                    Case "【 ４ 】 柱及び梁(構造)"
                        mCount = 4
                    Case "【 ５ 】 外壁及び軒裏(構造)"
                        mCount = 6
                    Case "【 ７ 】 内壁(構造)", "【１０】 蟻害・腐朽等(構造)", "【１１】 鉄筋探査(構造)", "【１２】 コンクリート圧縮強度(構造)", _
                         "【１３】 外壁(雨水)", "【１４】 軒裏(雨水)", "【１９】 屋根(雨水)", "【２１】 調査時の状況", _
                         "【２３】 オプション給排水設備・電気設備・ガス設備"
                        mCount = 2
                End Select
        End Select

        ' 項目の入れ替え中は一覧を作り直さない(選択は CreatePhotoList が行う)
        RemoveHandler cmbSelInsp.SelectedIndexChanged, AddressOf cmbSelInsp_SelectedIndexChanged
        ' Clearing also drops the current selection, so the combo has no selected item until one
        ' is set again.
        cmbSelInsp.Items.Clear()
        cmbSelInsp.Items.Add("全て")
        ' The items are numbered from 1 and sit right after "全て". For type A "【 ８ 】" mCount is 8,
        ' which gives 9 entries: "全て" and then "1" through "8".
        For i As Integer = 1 To mCount
            cmbSelInsp.Items.Add(i.ToString)
        Next
        AddHandler cmbSelInsp.SelectedIndexChanged, AddressOf cmbSelInsp_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' 写真一覧に表示する画像(GDI+ にパスを渡さずストリームから読み込む)
    ''' </summary>
    Private Function CreateImage(ByVal pPath As String) As Bitmap
        ' The Using block disposes both the file stream and the bitmap read from it. Copying into
        ' a new Bitmap gives an image that no longer depends on the stream, so the file is not
        ' held open and the result stays valid after the stream closes. The caller owns the
        ' returned copy.
        Using fs As New IO.FileStream(pPath, IO.FileMode.Open, IO.FileAccess.Read), bmp As New Bitmap(fs)
            Return New Bitmap(bmp)
        End Using
    End Function

    '写真一覧の編集を部位の写真リストへ保存する
    Private Sub GrdvPhoto_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Every edited cell writes the whole grid back at once, so the stored list always matches
        ' what is shown.
        Call setPhotos()
    End Sub

    '選択セルのクリックで ✓ を切り替える(CellValueChanged で保存される)
    Private Sub GrdvPhoto_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GrdvPhoto.CellClick
        ' Clicks on the header row (index -1) and on any column other than the select column are
        ' ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> eCol.選択 Then Exit Sub
        With GrdvPhoto.Rows(e.RowIndex).Cells(eCol.選択)
            ' An empty or Nothing value becomes "✓" and "✓" becomes empty. Setting Value through
            ' code raises CellValueChanged, which in turn saves the change.
            .Value = IIf(.Value = "✓", "", "✓")
        End With
    End Sub

    '右クリックメニュー / 選択行の写真を一覧から削除する
    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click

        Try
            ' If this conversion throws, its message is shown with the menu caption as the title
            ' and the method returns before any row is removed.
            SelectedCellToSelectedRow(GrdvPhoto)

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, 削除ToolStripMenuItem.Text)
            Exit Sub

        End Try

        For Each drv As DataGridViewRow In GrdvPhoto.SelectedRows
            GrdvPhoto.Rows.Remove(drv)
        Next

        ' The list is saved once after all selected rows are gone, so the stored photos match the
        ' rows that remain.
        Call setPhotos()

    End Sub

End Class
