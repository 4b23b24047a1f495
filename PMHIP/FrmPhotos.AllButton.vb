' Merges every visible, ticked row of the GrdvPhoto grid into one Photo when the All button is
' clicked, then passes that Photo to ResetValue. The click handler takes CheckState and the four
' directional flags from each selected row. It uses the form-level _Type, Bui and Insp values to
' choose which numbered Check columns to read and whether each is combined through UnionString or
' SelectMax. Nothing in the loop assigns _Type, Bui or Insp, so they must be set before the click,
' and every selected row in one run goes down the same branch. All intermediate state lives in a
' local Photo until the single ResetValue call after the loop.
Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

#Region "Specification Check"
    ''' <summary>
    ''' Runs on the All button's Click event and ignores sender and e, so calling it directly with
    ''' Nothing for both behaves the same as a click. The loop only reads the grid as it stands at
    ''' that moment. Its one output is the ResetValue call made with the accumulated Photo.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        ' Accumulator for the whole run. It starts with whatever values Photo's constructor gives.
        ' The first selected row is combined with those starting values, not copied over them. If
        ' no row is selected, the starting values are exactly what reaches ResetValue.
        Dim vPhoto As New Photo

        ' Iterates in the order of the Rows collection. For the Or-merged flags the order of rows
        ' cannot change the outcome. Whether order matters for the UnionString and SelectMax
        ' columns depends on those helpers.
        For Each vRow As DataGridViewRow In GrdvPhoto.Rows
            ' A row whose Visible is False is skipped even if its selection cell holds the check
            ' mark, so only rows currently shown in the grid contribute.
            If vRow.Visible = False Then Continue For

            ' A row counts as selected only when its 選択 cell equals the single check-mark
            ' character exactly; any other text, another tick symbol or an empty cell leaves the
            ' row out. The comparison is late bound between the cell's Object value and the
            ' string.
            If vRow.Cells(eCol.選択).Value = "✓" Then '有ならば
                ' CheckState is merged for every selected row whatever _Type, Bui or Insp hold.
                ' SelectMax receives the running value first and the row's cell second, and its
                ' result replaces the running value.
                vPhoto.CheckState = SelectMax(vPhoto.CheckState, vRow.Cells(eCol.CheckState).Value)
                ' Each directional flag is an Or across the selected rows. For example, rows
                ' holding False, True and False give True, and once True the flag cannot return to
                ' False. Or does not short-circuit, so CBool still runs on every selected row. A
                ' cell CBool cannot convert, such as DBNull.Value or non-boolean text, throws
                ' InvalidCastException even after the flag is already True, and ResetValue is then
                ' never reached. A cell whose Value is Nothing converts to False.
                vPhoto.Check_e = vPhoto.Check_e Or CBool(vRow.Cells(eCol.Check_e).Value)
                vPhoto.Check_w = vPhoto.Check_w Or CBool(vRow.Cells(eCol.Check_w).Value)
                vPhoto.Check_s = vPhoto.Check_s Or CBool(vRow.Cells(eCol.Check_s).Value)
                ' Each flag reads only its own column, so a row with only Check_n set changes
                ' Check_n alone and leaves the other three as they were.
                vPhoto.Check_n = vPhoto.Check_n Or CBool(vRow.Cells(eCol.Check_n).Value)

                ' _Type picks which table of section labels applies, and only InputType.A and
                ' InputType.B have branches. For any other value no numbered Check column is
                ' merged: Check_1 to Check_4 keep their constructor values, while CheckState and
                ' the flags above are still merged.
                Select Case _Type
                    ' Under A, Bui chooses the section by its full label and Insp the item within
                    ' it. Together they decide which of Check_1 to Check_4 are read from the row
                    ' and which helper combines each one.
                    Case clsConst.InputType.A
                        ' Bui must equal the whole label text, including full-width digits,
                        ' full-width spaces and brackets. A label that differs by one character
                        ' matches no Case, and the row then adds nothing beyond CheckState and the
                        ' flags. The same section name carries different numbers under A and B, so
                        ' each table has to be edited on its own.
                        Select Case Bui
                            Case "【 １ 】 基礎(構造)"
                                Select Case Insp
                                    ' Items 1 and 2 merge Check_1 and Check_2 with UnionString,
                                    ' while item 3 switches Check_2 and Check_3 to SelectMax. A
                                    ' column's merge rule therefore depends on both section and
                                    ' item, not on the column alone.
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        ' Here Check_2 and Check_3 go through SelectMax, the
                                        ' helper used for CheckState, instead of UnionString.
                                        ' Swapping the helper on one of these lines changes that
                                        ' column's merged value for this section and item only.
                                        vPhoto.Check_2 = SelectMax(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = SelectMax(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    ' Items 4 and 5 read only Check_1. Because Insp is fixed for
                                    ' the whole loop, every selected row takes this same branch,
                                    ' and Check_2 to Check_4 finish with the constructor's values.
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' Both items merge Check_1 and Check_2 with UnionString. An Insp of 3
                            ' or more finds no Case here and merges no numbered column.
                            Case "【 ２ 】 床(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                            ' This is the only A section that reads Check_4, and both of its items
                            ' merge all four columns with UnionString. Under every other A section
                            ' Check_4 keeps its constructor value.
                            Case "【 ３ 】 柱及び梁(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                        vPhoto.Check_4 = UnionString(vPhoto.Check_4, vRow.Cells(eCol.Check_4).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                        vPhoto.Check_4 = UnionString(vPhoto.Check_4, vRow.Cells(eCol.Check_4).Value)
                                End Select
                            ' Same item layout as the first section: items 1 and 2 merge two
                            ' columns, item 3 uses SelectMax for Check_2 and Check_3, and items 4
                            ' and 5 read only Check_1.
                            Case "【 ４ 】 外壁１(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = SelectMax(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = SelectMax(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' Resembles the previous wall section, but item 3 merges only Check_1
                            ' and item 4 merges two columns with UnionString. The two wall
                            ' branches cannot be merged into one without changing results for
                            ' items 3 and 4.
                            Case "【 ４ 】 外壁２(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' A single-item section written with If instead of Select Case. It
                            ' behaves like a Select with only Case 1, so any other Insp merges
                            ' nothing here.
                            Case "【 ５ 】 バルコニー(及び共用廊下)(構造)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                End If
                            ' Same layout as the first section, including SelectMax for Check_2
                            ' and Check_3 on item 3.
                            Case "【 ６ 】 内壁(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = SelectMax(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = SelectMax(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            Case "【 ７ 】 天井(構造)"
                                Select Case Insp
                                    ' Unlike the sections above, SelectMax applies already on item
                                    ' 1 for Check_2 and Check_3, while items 2 and 3 read only
                                    ' Check_1.
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = SelectMax(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = SelectMax(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' All eight items merge Check_1 and Check_2 with UnionString, so the
                            ' result does not depend on which of 1 to 8 Insp holds, only on its
                            ' being in that range. Insp = 9 matches nothing.
                            Case "【 ８ 】 コンクリート圧縮強度(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 6
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 7
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 8
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                            ' Six identical items merge Check_1 to Check_3 with UnionString. An
                            ' Insp of 7 or more finds no Case.
                            Case "【 ９ 】 鉄筋探査(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 6
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                End Select
                            ' Item 1 reads two columns and item 2 only Check_1.
                            Case "【１０】 外壁(雨水)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' This and the next two sections each read only Check_1, and only when
                            ' Insp is 1.
                            Case "【１１】 内壁(雨水)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            Case "【１２】 天井(雨水)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            Case "【１３】 屋根(雨水)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            ' Five identical items read only Check_1, so any Insp from 1 to 5
                            ' gives the same merge.
                            Case "【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' Last A section: item 1 merges three columns and item 2 two. Any A
                            ' label not listed above leaves the Photo with only CheckState and the
                            ' flags merged.
                            Case "【１７】 オプション給排水設備・電気設備・ガス設備"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                        End Select
                    ' Under B the same scheme applies with B's own labels and item layouts.
                    ' Several items here have empty Case bodies. Such a Case still matches and
                    ' ends the Select, but it merges no numbered column.
                    Case clsConst.InputType.B
                        Select Case Bui
                            Case "【 １ 】 基礎(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 3
                                        ' The only place in either table where Check_1 goes
                                        ' through SelectMax; Check_2 does as well for this item.
                                        vPhoto.Check_1 = SelectMax(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = SelectMax(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    ' Items 4 and 5 match but have no body, so the Photo receives
                                    ' only CheckState and the directional flags. Check_1 to
                                    ' Check_4 stay at their constructor values.
                                    Case 4
                                    Case 5
                                End Select
                            ' Only item 1 is handled, merging two columns with UnionString.
                            Case "【 ２ 】 土台・床組(構造)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End If
                            ' Items 1 and 3 read Check_1 and Check_2, while item 2 reads only
                            ' Check_1.
                            Case "【 ３ 】 床(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                            ' Items 1 to 3 merge two columns, and item 4 reads only Check_1.
                            Case "【 ４ 】 柱及び梁(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            Case "【 ５ 】 外壁及び軒裏(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    ' Items 3, 5 and 6 have empty bodies, while items 1, 2 and 4
                                    ' merge Check_1. For example, with Insp = 3 the Photo's
                                    ' Check_1 stays at the constructor's value even when every
                                    ' selected row has Check_1 filled.
                                    Case 3

                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 5

                                    Case 6

                                End Select
                            ' Single-item sections in the If Insp = 1 form; any other Insp merges
                            ' nothing.
                            Case "【 ６ 】 バルコニー(構造)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            ' Both items merge Check_1 and Check_2 with UnionString.
                            Case "【 ７ 】 内壁(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                            Case "【 ８ 】 天井(構造)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            ' Item 1 merges two columns, while the next section reads only
                            ' Check_1.
                            Case "【 ９ 】 小屋組(下屋部分を含む)(構造)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End If
                            Case "【１０】 蟻害・腐朽等(構造)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            ' Both items merge Check_1 to Check_3 with UnionString.
                            Case "【１１】 鉄筋探査(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                End Select
                            ' Both items merge Check_1 and Check_2 with UnionString.
                            Case "【１２】 コンクリート圧縮強度(構造)"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                            ' Both items of this section and of the next are empty, and the If
                            ' body after them is empty too. Rows selected under these labels
                            ' contribute only CheckState and the directional flags.
                            Case "【１３】 外壁(雨水)"
                                Select Case Insp
                                    Case 1
                                    Case 2
                                End Select
                            Case "【１４】 軒裏(雨水)"
                                Select Case Insp
                                    Case 1
                                    Case 2
                                End Select
                            Case "【１５】 バルコニー(及び共用廊下)(雨水)"
                                If Insp = 1 Then
                                End If
                            ' This and the next two sections read only Check_1, and only when Insp
                            ' is 1.
                            Case "【１６】 内壁(雨水)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            Case "【１７】 天井(雨水)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            Case "【１８】 小屋組(雨水)"
                                If Insp = 1 Then
                                    vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End If
                            ' Both items are empty, as in the earlier empty sections.
                            Case "【１９】 屋根(雨水)"
                                Select Case Insp
                                    Case 1
                                    Case 2
                                End Select
                            ' The only B section that reads Check_4: item 1 merges all four
                            ' columns and item 2 only two.
                            Case "【２１】 調査時の状況"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                        vPhoto.Check_4 = UnionString(vPhoto.Check_4, vRow.Cells(eCol.Check_4).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                            ' Five identical items read only Check_1, as in the A section of the
                            ' same name, which has a different number.
                            Case "【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 3
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 4
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                    Case 5
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                End Select
                            ' Last B section, with the same layout as its A counterpart: item 1
                            ' merges three columns and item 2 two. Any B label not listed leaves
                            ' only CheckState and the flags merged.
                            Case "【２３】 オプション給排水設備・電気設備・ガス設備"
                                Select Case Insp
                                    Case 1
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                        vPhoto.Check_3 = UnionString(vPhoto.Check_3, vRow.Cells(eCol.Check_3).Value)
                                    Case 2
                                        vPhoto.Check_1 = UnionString(vPhoto.Check_1, vRow.Cells(eCol.Check_1).Value)
                                        vPhoto.Check_2 = UnionString(vPhoto.Check_2, vRow.Cells(eCol.Check_2).Value)
                                End Select
                        End Select
                End Select
            End If
        Next
        ' Called once, after every row has been merged, so ResetValue receives the full
        ' combination. It also runs when no row is visible or selected, and then gets a Photo
        ' holding only the constructor's values. An exception raised inside the loop skips this
        ' call.
        ResetValue(vPhoto)
    End Sub
#End Region
End Class
