' Moves photo records for one inspected part between the photo grid and the survey data.
' CreatePhotoList fills the grid from getPhotos for the chosen part and hides rows whose Check
' differs from the chosen inspection number. setPhotos reads every grid row back into a new list
' and stores it on the section picked by _Type and the part name. The two combo handlers keep the
' shared Bui and Insp fields current, and each rebuilds the grid. Grid handlers are detached while
' cells are written.
Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

    '入力タイプ別のデータクラスと完了状態クラス

#Region " データ登録メソッド (デバッグ用) "
    ''' <summary>
    ''' Reads all rows, hidden ones included, so photos filtered out by the current Insp are still
    ''' kept in the stored list.
    ''' </summary>
    Private Sub setPhotos()

        Dim wData As Photo
        Dim wList As List(Of Photo) = New List(Of Photo)

        For Each row In GrdvPhoto.Rows

            wData = New Photo
            ' The selection column holds a check-mark string, and any other cell value, including
            ' an empty one, gives False.
            If row.Cells(eCol.選択).Value = "✓" Then
                wData.SelPict = True
            Else
                wData.SelPict = False
            End If
            ' These copies mirror the cell writes in CreatePhotoList, so a new column has to be
            ' added in both places to survive a round trip.
            wData.DataComment = row.Cells(eCol.黒板情報).Value
            wData.InputComment = row.Cells(eCol.備考).Value
            wData.FileName = row.Cells(eCol.ファイル名).Value
            wData.Check = row.Cells(eCol.Check).Value
            wData.CheckState = row.Cells(eCol.CheckState).Value
            wData.Check_e = row.Cells(eCol.Check_e).Value
            wData.Check_w = row.Cells(eCol.Check_w).Value
            wData.Check_s = row.Cells(eCol.Check_s).Value
            wData.Check_n = row.Cells(eCol.Check_n).Value
            wData.Check_1 = row.Cells(eCol.Check_1).Value
            wData.Check_2 = row.Cells(eCol.Check_2).Value
            wData.Check_3 = row.Cells(eCol.Check_3).Value
            wData.Check_4 = row.Cells(eCol.Check_4).Value
            wData.Check_5 = row.Cells(eCol.Check_5).Value
            wData.NaiGai = row.Cells(eCol.NaiGai).Value

            wList.Add(wData)
        Next


        ' The new list replaces the section's whole Photos list. If _Type or Bui matches no case,
        ' _Data is left unchanged and the list is dropped.
        Select Case _Type

            ' Bui must match a label exactly, full-width digits and spacing included. "基本情報" goes
            ' to _Data.Info under either input type.
            Case clsConst.InputType.A
                Select Case Bui

                    Case "基本情報"
                        _Data.Info.Photos = wList

                    Case "【 １ 】 基礎(構造)"
                        _Data.A01.Photos = wList

                    Case "【 ２ 】 床(構造)"
                        _Data.A02.Photos = wList

                    Case "【 ３ 】 柱及び梁(構造)"
                        _Data.A03.Photos = wList

                    Case "【 ４ 】 外壁１(構造)"
                        _Data.A04_1.Photos = wList

                    Case "【 ４ 】 外壁２(構造)"
                        _Data.A04_2.Photos = wList

                    Case "【 ５ 】 バルコニー(及び共用廊下)(構造)"
                        _Data.A05.Photos = wList

                    Case "【 ６ 】 内壁(構造)"
                        _Data.A06.Photos = wList

                    Case "【 ７ 】 天井(構造)"
                        _Data.A07.Photos = wList

                    Case "【 ８ 】 コンクリート圧縮強度(構造)"
                        _Data.A08.Photos = wList

                    Case "【 ９ 】 鉄筋探査(構造)"
                        _Data.A09.Photos = wList

                    Case "【１０】 外壁(雨水)"
                        _Data.A10.Photos = wList

                    Case "【１１】 内壁(雨水)"
                        _Data.A11.Photos = wList

                    Case "【１２】 天井(雨水)"
                        _Data.A12.Photos = wList

                    Case "【１３】 屋根(雨水)"
                        _Data.A13.Photos = wList

                    Case "【１４】 耐震性に関する書類の確認"
                        _Data.A14.Photos = wList

                    Case "【１５】 調査時の状況"
                        _Data.A15.Photos = wList

                    Case "【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                        _Data.A16.Photos = wList

                    Case "【１７】 オプション給排水設備・電気設備・ガス設備"
                        _Data.A17.Photos = wList

                End Select

            ' Type B has its own numbering, so the same label maps by _Type: "【 ３ 】 床(構造)" is A03
            ' under A but B03 under B.
            Case clsConst.InputType.B
                Select Case Bui

                    Case "基本情報"
                        _Data.Info.Photos = wList

                    Case "【 １ 】 基礎(構造)"
                        _Data.B01.Photos = wList

                    Case "【 ２ 】 土台・床組(構造)"
                        _Data.B02.Photos = wList

                    Case "【 ３ 】 床(構造)"
                        _Data.B03.Photos = wList

                    Case "【 ４ 】 柱及び梁(構造)"
                        _Data.B04.Photos = wList

                    Case "【 ５ 】 外壁及び軒裏(構造)"
                        _Data.B05.Photos = wList

                    Case "【 ６ 】 バルコニー(構造)"
                        _Data.B06.Photos = wList

                    Case "【 ７ 】 内壁(構造)"
                        _Data.B07.Photos = wList

                    Case "【 ８ 】 天井(構造)"
                        _Data.B08.Photos = wList

                    Case "【 ９ 】 小屋組(下屋部分を含む)(構造)"
                        _Data.B09.Photos = wList

                    Case "【１０】 蟻害・腐朽等(構造)"
                        _Data.B10.Photos = wList

                    Case "【１１】 鉄筋探査(構造)"
                        _Data.B11.Photos = wList

                    Case "【１２】 コンクリート圧縮強度(構造)"
                        _Data.B12.Photos = wList

                    Case "【１３】 外壁(雨水)"
                        _Data.B13.Photos = wList

                    Case "【１４】 軒裏(雨水)"
                        _Data.B14.Photos = wList

                    Case "【１５】 バルコニー(及び共用廊下)(雨水)"
                        _Data.B15.Photos = wList

                    Case "【１６】 内壁(雨水)"
                        _Data.B16.Photos = wList

                    Case "【１７】 天井(雨水)"
                        _Data.B17.Photos = wList

                    Case "【１８】 小屋組(雨水)"
                        _Data.B18.Photos = wList

                    Case "【１９】 屋根(雨水)"
                        _Data.B19.Photos = wList

                    Case "【２０】 耐震性に関する書類の確認"
                        _Data.B20.Photos = wList

                    Case "【２１】 調査時の状況"
                        _Data.B21.Photos = wList

                    Case "【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                        _Data.B22.Photos = wList

                    Case "【２３】 オプション給排水設備・電気設備・ガス設備"
                        _Data.B23.Photos = wList

                End Select
        End Select
    End Sub
#End Region

    Private Sub cmbSelBui_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSelBui.SelectedValueChanged

        Dim selBui As String
        ' The item text becomes both the shared Bui and the key passed to getPhotos.
        selBui = cmbSelBui.Items(cmbSelBui.SelectedIndex).ToString
        Bui = selBui

        '部位が切り替わると部位№が最初に戻る
        Insp = 0
        ' Insp is zeroed before the inspection list is rebuilt, so the new part first shows all of
        ' its photos.
        CreateSelInsp()


        '選択されている棟の写真一覧データを更新
        CreatePhotoList(selBui, Insp)
    End Sub

    '部位№のインデックスが切り替わるたびに写真リストを更新
    Private Sub cmbSelInsp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSelInsp.SelectedIndexChanged

        Dim selBui As String
        ' Bui is not reassigned here, because only the inspection number has changed.
        selBui = cmbSelBui.Items(cmbSelBui.SelectedIndex).ToString

        '現在表示されている部位№を取得
        Insp = cmbSelInsp.SelectedIndex

        '選択されている棟の写真一覧データを更新
        CreatePhotoList(selBui, Insp)

    End Sub

    ''' <summary>
    ''' 写真一覧の作成
    ''' </summary>
    ''' <param name="selBui">フォーム表示時の建物№</param>
    ''' <param name="Insp">建物№に対する部位№</param>
    Private Sub CreatePhotoList(ByVal selBui As String, ByVal Insp As Integer)

        Dim Rireki As List(Of Photo) = Nothing
        Dim Index As Integer
        Dim FilePath As String
        ' bChk turns True when any loaded photo is selected, and it later enables the buttons.
        Dim bChk As Boolean = False

        ' A Nothing result leaves the grid empty, since it was already cleared.
        Rireki = getPhotos(selBui)

        GrdvPhoto.Rows.Clear()

        If Rireki IsNot Nothing Then
            ' Detaching these handlers stops the per-cell edit and formatting logic from running
            ' while rows are filled. They are reattached only in this branch.
            RemoveHandler GrdvPhoto.CellValueChanged, AddressOf GrdvPhoto_CellValueChanged
            RemoveHandler GrdvPhoto.CellFormatting, AddressOf GrdvPhoto_CellFormatting

            For Each rir In Rireki

                GrdvPhoto.Rows.Add()
                ' The row that Rows.Add just appended is always the last one.
                Index = GrdvPhoto.Rows.Count - 1
                ' The full path combines the form's Path folder with the stored file name, and it
                ' is used only to read the file's last write time.
                FilePath = Path & "\" & rir.FileName

                ' bChk is set for hidden rows as well, so a selected photo under another
                ' inspection number still counts.
                If rir.SelPict = True Then
                    GrdvPhoto.Rows(Index).Cells(eCol.選択).Value = "✓"
                    bChk = True
                Else
                    GrdvPhoto.Rows(Index).Cells(eCol.選択).Value = ""
                End If
                GrdvPhoto.Rows(Index).Cells(eCol.黒板情報).Value = rir.DataComment
                GrdvPhoto.Rows(Index).Cells(eCol.備考).Value = rir.InputComment
                GrdvPhoto.Rows(Index).Cells(eCol.ファイル名).Value = rir.FileName
                GrdvPhoto.Rows(Index).Cells(eCol.Check).Value = rir.Check
                GrdvPhoto.Rows(Index).Cells(eCol.CheckState).Value = rir.CheckState
                GrdvPhoto.Rows(Index).Cells(eCol.Check_e).Value = rir.Check_e
                GrdvPhoto.Rows(Index).Cells(eCol.Check_w).Value = rir.Check_w
                GrdvPhoto.Rows(Index).Cells(eCol.Check_s).Value = rir.Check_s
                GrdvPhoto.Rows(Index).Cells(eCol.Check_n).Value = rir.Check_n
                GrdvPhoto.Rows(Index).Cells(eCol.Check_1).Value = rir.Check_1
                GrdvPhoto.Rows(Index).Cells(eCol.Check_2).Value = rir.Check_2
                GrdvPhoto.Rows(Index).Cells(eCol.Check_3).Value = rir.Check_3
                GrdvPhoto.Rows(Index).Cells(eCol.Check_4).Value = rir.Check_4
                GrdvPhoto.Rows(Index).Cells(eCol.Check_5).Value = rir.Check_5
                GrdvPhoto.Rows(Index).Cells(eCol.NaiGai).Value = rir.NaiGai
                GrdvPhoto.Rows(Index).Cells(eCol.FileDateTime).Value = System.IO.File.GetLastWriteTime(FilePath)

                ' Insp 0 shows every row. Otherwise a row stays visible only when its Check equals
                ' Insp. For example, with Insp 2, a row with Check 2 shows and a row with Check 3
                ' is hidden but stays in the grid.
                If Insp = 0 Or rir.Check = Insp Then
                    GrdvPhoto.Rows(Index).Visible = True
                Else
                    GrdvPhoto.Rows(Index).Visible = False
                End If
            Next
            AddHandler GrdvPhoto.CellFormatting, AddressOf GrdvPhoto_CellFormatting
            AddHandler GrdvPhoto.CellValueChanged, AddressOf GrdvPhoto_CellValueChanged
        End If

        ' これをやらないと無限ループに入ることがある
        RemoveHandler cmbSelInsp.SelectedIndexChanged, AddressOf cmbSelInsp_SelectedIndexChanged
        ' Setting SelectedIndex raises SelectedIndexChanged, and that handler calls
        ' CreatePhotoList again. The handler is detached for this one assignment, which keeps the
        ' combo in sync when Insp came from the part change.
        cmbSelInsp.SelectedIndex = Insp
        AddHandler cmbSelInsp.SelectedIndexChanged, AddressOf cmbSelInsp_SelectedIndexChanged

        ' The two buttons are enabled only when a specific inspection number is chosen and at
        ' least one photo of the part is selected. They are always disabled for Insp 0 or an empty
        ' part.
        If Insp <> 0 Then
            btnMax.Enabled = bChk
            btnAll.Enabled = bChk
        Else
            btnMax.Enabled = False
            btnAll.Enabled = False
        End If

    End Sub

End Class
