' Handles the photo grid on this form. Buttons copy JPEG files the user picks into a UserAddPhotos
' folder under Path and add a row for each, move the selected rows up or down one place, or sort
' rows by file time. Each of these ends by calling setPhotos. Grid cells are addressed through the
' eCol values, so the enum order must match the grid's column order. The move buttons first turn
' any cell selection into whole-row selection, and the formatting handler fills a row's picture
' cell only when that row is on screen and the cell is still empty.
Imports System.ComponentModel


Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indices of GrdvPhoto. Members after Key_Bui count up by one from 0, so 写真 is 3, ファイル名
    ''' is 6 and FileDateTime is 19.
    ''' </summary>
    Enum eCol As Integer
        Key_Bui = 0
        Key_Insp
        選択
        写真
        黒板情報
        備考
        ファイル名
        Check
        CheckState
        Check_e
        Check_w
        Check_s
        Check_n
        Check_1
        Check_2
        Check_3
        Check_4
        Check_5
        NaiGai
        FileDateTime
    End Enum

    Enum MouseEvent
        SingleClick = 0
        DoubleClick = 1
    End Enum

    ''' <summary>
    ''' Joins two strings with " , " between them and drops an empty side, so ("A","B") gives "A ,
    ''' B", ("A","") gives "A" and ("","B") gives "B".
    ''' </summary>
    Private Function UnionString(ByVal pBaseStr As String, ByVal pAddStr As String) As String
        Dim mRetString As String = String.Empty

        If pBaseStr = String.Empty Then
            mRetString = pAddStr
        Else
            mRetString = pBaseStr + IIf(pAddStr = String.Empty, "", " , " & pAddStr)
        End If

        Return mRetString
    End Function

    ''' <summary>
    ''' Returns the larger of two numeric strings as the Double's ToString text, so "03" comes back
    ''' as "3". On a tie the second value wins, and ("abc","-2") gives "0" because abc counts as 0.
    ''' </summary>
    Private Function SelectMax(ByVal pBaseVal As String, ByVal pAddVal As String) As String
        Dim mRetVal As String = "0"

        Dim mBaseVal As Double
        If Not Double.TryParse(pBaseVal, mBaseVal) Then
            '数値変換出来ない場合は[0]として扱い
            mBaseVal = 0
        End If

        Dim mAddVal As Double
        If Not Double.TryParse(pAddVal, mAddVal) Then
            '数値変換出来ない場合は[0]として扱い
            mAddVal = 0
        End If

        If mBaseVal > mAddVal Then
            mRetVal = mBaseVal.ToString
        Else
            mRetVal = mAddVal.ToString
        End If

        Return mRetVal
    End Function

    ''' <summary>
    ''' Makes the same comparison as the function but writes back through ByRef. The base pair is
    ''' kept only when its number is strictly larger; otherwise the base value and text both take
    ''' the added pair, so on a tie the added text replaces the base text.
    ''' </summary>
    Private Sub SelectMax(ByRef pBaseVal As String, ByRef pBaseTxt As String, ByVal pAddVal As String, ByVal pAddTxt As String)
        Dim mRetVal As String = "0"

        Dim mBaseVal As Double
        If Not Double.TryParse(pBaseVal, mBaseVal) Then
            '数値変換出来ない場合は[0]として扱い
            mBaseVal = 0
        End If

        Dim mAddVal As Double
        If Not Double.TryParse(pAddVal, mAddVal) Then
            '数値変換出来ない場合は[0]として扱い
            mAddVal = 0
        End If

        If mBaseVal > mAddVal Then
            pBaseVal = mBaseVal.ToString
            pBaseTxt = pBaseTxt  '一緒ならそのまま
        Else
            pBaseVal = mAddVal.ToString
            pBaseTxt = pAddTxt
        End If
    End Sub

    Private Sub btnAddPhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPhoto.Click
        Dim mFilesAdd As List(Of String) = Nothing
        Dim msFilter As String = "写真ファイル|*.jpg;*.jpeg"

        Dim msBaseName As String = String.Empty
        Dim msRootFolder As String = String.Empty

        '備考項目追加時、選択している調査項目を対象として設定する為
        If cmbSelBui.SelectedItem <> "基本情報" And cmbSelInsp.SelectedItem = "全て" Then
            MsgBox("調査項目を選択してください。" + vbCrLf + vbCrLf + "※[全て]が指定されている状態での写真追加は行えません。", vbSystemModal)
            cmbSelInsp.Focus()
            Exit Sub
        End If

        ' The dialog opens with an empty name and root, so it starts on the desktop. Nothing here
        ' means the user cancelled, and then nothing is copied or added.
        mFilesAdd = SelectFile(True, msFilter, msBaseName, msRootFolder)
        If mFilesAdd IsNot Nothing Then
            '追加ファイルの移動先フォルダが存在しない場合
            If Not IO.Directory.Exists(Path & "\" & "UserAddPhotos") Then
                'ファイルを移動するフォルダを作成する()
                IO.Directory.CreateDirectory(Path & "\" & "UserAddPhotos")
            End If

            For Each mStrFile As String In mFilesAdd

                ' The stored name is built from the current time to the millisecond, not from the
                ' source file name. A name already taken in the same millisecond is built again.
                Dim msNewFileName As String
                Do
                    ' The grid keeps this name relative to Path, and the formatting handler later
                    ' joins it back onto Path to find the file.
                    msNewFileName = "UserAddPhotos\PHOTO_" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & IO.Path.GetExtension(mStrFile)
                Loop While IO.File.Exists(Path & "\" & msNewFileName)

                ' A failed copy is ignored, and no row is added for that file.
                Try
                    '追加ファイルを移動する
                    IO.File.Copy(mStrFile, Path & "\" & msNewFileName, True)
                Catch ex As Exception
                    '既にHIPFIleを開いていた等の理由ファイル移動に失敗した場合に無視する
                    Continue For
                End Try

                '写真一覧に行追加
                RemoveHandler GrdvPhoto.CellValueChanged, AddressOf GrdvPhoto_CellValueChanged
                ' The handler is detached while the new row is filled, so none of the cell writes
                ' below raise GrdvPhoto_CellValueChanged. It is attached again only after the row
                ' is complete.
                GrdvPhoto.Rows.Add()
                Dim newRowIndex As Integer = GrdvPhoto.Rows.Count - 1
                Dim strFullFilePath As String = Path & "\" & msNewFileName


                ' A new row starts marked as selected, with empty board info and note. Its picture
                ' is built at once from the copy instead of being left for the formatting handler.
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.選択).Value = "✓" 'チェック状態
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.写真).Value = CreateImage(strFullFilePath)
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.黒板情報).Value = String.Empty '黒板情報
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.備考).Value = String.Empty '備考
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.ファイル名).Value = msNewFileName 'ファイル名

                ' Check takes the current Insp value. The direction flags start False, the
                ' numbered fields start empty, and CheckState and NaiGai start at 0.
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check).Value = Insp
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.CheckState).Value = 0
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_e).Value = False ' E
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_w).Value = False ' W
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_s).Value = False ' S
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_n).Value = False ' N
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_1).Value = String.Empty ' 1
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_2).Value = String.Empty ' 2
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_3).Value = String.Empty ' 3
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_4).Value = String.Empty ' 4
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.Check_5).Value = String.Empty ' 5
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.NaiGai).Value = 0 ' 内外EX

                GrdvPhoto.Rows(newRowIndex).Visible = True

                'ファイル日時
                GrdvPhoto.Rows(newRowIndex).Cells(eCol.FileDateTime).Value = IO.File.GetLastWriteTime(strFullFilePath)

                AddHandler GrdvPhoto.CellValueChanged, AddressOf GrdvPhoto_CellValueChanged

            Next

            ' setPhotos runs once after all files are handled, not once per file. The FileDateTime
            ' stored for each row is read from the copied file, and it is what btnSortDatetime
            ' sorts on.
            Call setPhotos()

        End If
    End Sub

    ''' <summary>
    ''' Shows an open-file dialog and returns the chosen full paths, or Nothing when the dialog is
    ''' not closed with OK. An empty filter becomes all files, and an empty or missing root folder
    ''' falls back to the desktop.
    ''' </summary>
    Protected Function SelectFile(ByVal pMulti As Boolean, Optional ByVal pFilter As String = "", Optional ByVal pFileName As String = "", Optional ByVal pRootFolder As String = "") As List(Of String)
        Dim lRet As New List(Of String)
        Dim cOpenFileDialog As New OpenFileDialog

        With cOpenFileDialog
            If Not pFilter = String.Empty Then
                .Filter = pFilter
            Else
                .Filter = "すべてのファイル |*.*"
            End If
            If Not pFileName = String.Empty Then
                .FileName = pFileName
            Else
                .FileName = String.Empty
            End If
            If Not pRootFolder = String.Empty AndAlso IO.Directory.Exists(pRootFolder) Then
                .InitialDirectory = pRootFolder
            Else
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If
            .Multiselect = pMulti

        End With

        If cOpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            For Each sFullName In cOpenFileDialog.FileNames

                lRet.Add(sFullName)

            Next sFullName
        Else

            'ファイル選択画面でキャンセルした場合にはNothingを返す
            lRet = Nothing

        End If

        Return lRet
    End Function
    '写真一覧 / 値のフォーマットを変更する
    Private Sub GrdvPhoto_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)


        Dim mStrImgName As String = String.Empty
        Dim mDgv As DataGridView = DirectCast(sender, DataGridView)

        ' Only rows on screen with an empty picture cell get an image, so pictures load as rows
        ' scroll into view and each cell is filled once. A row with no file name, or whose file is
        ' not under Path, shows the noimage resource.
        If mDgv.Rows(e.RowIndex).Displayed Then
            If mDgv.Rows(e.RowIndex).Cells(eCol.写真).Value Is Nothing Then
                mStrImgName = mDgv.Rows(e.RowIndex).Cells(eCol.ファイル名).Value.ToString.Trim
                If mStrImgName = String.Empty Then
                    mDgv.Rows(e.RowIndex).Cells(eCol.写真).Value = My.Resources.noimage
                Else
                    '写真ファイルがストレージに存在する場合
                    If IO.File.Exists(Path & "\" & mStrImgName) Then
                        mDgv.Rows(e.RowIndex).Cells(eCol.写真).Value = CreateImage(Path & "\" & mStrImgName)
                    Else
                        '写真ファイルがストレージに存在しない場合
                        mDgv.Rows(e.RowIndex).Cells(eCol.写真).Value = My.Resources.noimage
                    End If
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves each selected row up one place. Rows are taken in ascending order, so a block keeps
    ''' its order: with rows 2 and 3 selected, 2 goes to 1 and then 3 goes to 2.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click

        Dim mListIndex As New List(Of Integer)
        Dim mRow As DataGridViewRow
        Dim mRowIndex As Integer = GrdvPhoto.FirstDisplayedScrollingRowIndex

        Try
            ' Turns the cell selection into whole-row selection. Its exception for an empty
            ' selection is shown with the button text as caption, and the move ends there.
            SelectedCellToSelectedRow(GrdvPhoto)

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, btnMoveUp.Text)
            Exit Sub

        End Try

        '操作可能チェック
        For Each drv As DataGridViewRow In GrdvPhoto.SelectedRows
            ' If any selected row is the first row, nothing is moved.
            If drv.Index = 0 Then
                MessageBox.Show(Me, "先頭行を含む移動は行えません。", btnMoveUp.Text)
                Exit Sub
            Else
                mListIndex.Add(drv.Index)
            End If
        Next

        mListIndex.Sort()

        For Each r As Integer In mListIndex
            mRow = GrdvPhoto.Rows(r)
            GrdvPhoto.Rows.RemoveAt(r)
            GrdvPhoto.Rows.Insert(r - 1, mRow)

        Next

        ' Selection is put back on the rows at their new places, one above each old index.
        GrdvPhoto.ClearSelection()
        For Each i As Integer In mListIndex
            GrdvPhoto.Rows(i - 1).Selected = True
        Next

        For Each i As Integer In mListIndex
            GrdvPhoto.Rows(i - 1).Selected = True
        Next

        ' The view scrolls up by one row along with the moved rows, but never past row 0.
        If (mRowIndex - 1) >= 0 Then
            GrdvPhoto.FirstDisplayedScrollingRowIndex = mRowIndex - 1
        Else
            GrdvPhoto.FirstDisplayedScrollingRowIndex = 0
        End If

        Call setPhotos()

    End Sub

    ''' <summary>
    ''' Moves each selected row down one place. Rows are taken in descending order, so lower rows
    ''' move first: with rows 3 and 4 selected, 4 goes to 5 and then 3 goes to 4.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Dim mListIndex As New List(Of Integer)
        Dim mRow As DataGridViewRow
        Dim mRowIndex As Integer = GrdvPhoto.FirstDisplayedScrollingRowIndex

        Try
            SelectedCellToSelectedRow(GrdvPhoto)

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, btnMoveDown.Text)
            Exit Sub

        End Try

        '操作可能チェック
        For Each drv As DataGridViewRow In GrdvPhoto.SelectedRows
            ' If any selected row is the last row, nothing is moved.
            If drv.Index = GrdvPhoto.RowCount - 1 Then
                MessageBox.Show(Me, "最終行を含む移動は行えません。", btnMoveDown.Text)
                Exit Sub
            Else
                mListIndex.Add(drv.Index)
            End If
        Next

        mListIndex.Sort()
        mListIndex.Reverse()

        For Each r As Integer In mListIndex
            mRow = GrdvPhoto.Rows(r)
            GrdvPhoto.Rows.RemoveAt(r)
            GrdvPhoto.Rows.Insert(r + 1, mRow)

        Next

        GrdvPhoto.ClearSelection()
        For Each i As Integer In mListIndex
            GrdvPhoto.Rows(i + 1).Selected = True
        Next

        ' The top visible row moves down by one. When that would reach the last row or beyond, the
        ' last row index is used instead; with 10 rows and a top row of 8, it becomes 9.
        If (mRowIndex + 1) < GrdvPhoto.Rows.Count - 1 Then
            GrdvPhoto.FirstDisplayedScrollingRowIndex = mRowIndex + 1
        Else
            GrdvPhoto.FirstDisplayedScrollingRowIndex = GrdvPhoto.Rows.Count - 1
        End If

        Call setPhotos()


    End Sub

    Private Sub btnSortDatetime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSortDatetime.Click
        ' Sorts the whole grid by the FileDateTime column, oldest first, then calls setPhotos so
        ' it sees the new order.
        Dim mColFileDatetime As DataGridViewColumn = GrdvPhoto.Columns(eCol.FileDateTime)
        Call GrdvPhoto.Sort(mColFileDatetime, ListSortDirection.Ascending)
        Call setPhotos()

    End Sub

    ''' <summary>
    ''' Selects every row that has at least one selected cell: each row index is gathered once, the
    ''' selection is cleared, and the whole rows are selected. It throws when no cell is selected,
    ''' and the move buttons catch this and show the message.
    ''' </summary>
    Private Sub SelectedCellToSelectedRow(ByVal pDgv As DataGridView)

        If pDgv.SelectedCells.Count = 0 Then
            Throw New Exception("対象とするセル、又は行が選択されていません。")

        End If

        Dim mListIndex As New List(Of Integer)

        For Each cell As DataGridViewCell In pDgv.SelectedCells
            ' A row with several selected cells is listed only once.
            If mListIndex.Exists(Function(mr As Integer) _
                                 mr = cell.RowIndex) = False Then
                mListIndex.Add(cell.RowIndex)

            End If
        Next

        mListIndex.Sort()
        mListIndex.Reverse()

        GrdvPhoto.ClearSelection()

        For Each index As Integer In mListIndex
            pDgv.Rows(index).Selected = True
        Next

        pDgv.Refresh()

    End Sub

End Class
