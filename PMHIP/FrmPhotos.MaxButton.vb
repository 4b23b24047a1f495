' Merges the inspection values of every visible, ticked row of the photo grid into one Photo and
' hands the result to ResetValue. A click on btnMax walks GrdvPhoto's rows and folds each selected
' row's CheckState and its four direction flags into a single accumulator. It then uses the form's
' _Type, Bui and Insp to decide which of the Check_1 to Check_4 columns are combined, and whether
' each goes through UnionString or SelectMax. _Type, Bui and Insp must already hold the current
' input type, part label and inspection number before the click, because every row reads them. The
' merged Photo leaves this handler only through ResetValue; nothing here writes back to the grid.
Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each click builds its result from scratch in a local Photo, so one click never carries
    ''' values into the next. The handler reads only the grid cells and the form's _Type, Bui and
    ''' Insp.
    ''' </summary>
    Private Sub btnMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMax.Click

        ' Accumulator for all selected rows. Each merge below reads the field's current value from
        ' Ph and stores the combined value back. Before the first selected row, every field holds
        ' whatever a New Photo starts with.
        Dim Ph As New Photo

        ' Rows are visited in grid order. For the Or-merged flags the order does not matter, but
        ' the pairwise UnionString and SelectMax calls receive the rows in this order.
        For Each DgvR As DataGridViewRow In GrdvPhoto.Rows
            ' Hidden rows are skipped even when ticked, so a filtered-out row never affects the
            ' result. Example: row A hidden with ✓, row B visible with ✓, row C visible without ✓;
            ' only row B is merged.
            If Not DgvR.Visible Then Continue For

            ' The cell Value is an Object compared with the tick mark string. An empty cell
            ' (Nothing) compares like an empty string, so it counts as unticked. Any other text,
            ' such as a tick padded with spaces, also fails the match.
            If DgvR.Cells(eCol.選択).Value = "✓" Then

                ' CheckState is merged for every selected row, whatever _Type, Bui and Insp hold.
                ' The two-argument SelectMax result replaces the accumulated value each time.
                Ph.CheckState = SelectMax(Ph.CheckState, DgvR.Cells(eCol.CheckState).Value)
                ' The direction flags are merged with Or, so once any selected row has a flag True
                ' it stays True; rows holding True, False and an empty cell give True. CBool turns
                ' an empty cell into False. Text that is neither Boolean nor numeric raises
                ' InvalidCastException, which propagates out of this handler before ResetValue
                ' runs.
                Ph.Check_e = Ph.Check_e Or CBool(DgvR.Cells(eCol.Check_e).Value)
                Ph.Check_w = Ph.Check_w Or CBool(DgvR.Cells(eCol.Check_w).Value)
                Ph.Check_s = Ph.Check_s Or CBool(DgvR.Cells(eCol.Check_s).Value)
                Ph.Check_n = Ph.Check_n Or CBool(DgvR.Cells(eCol.Check_n).Value)

                ' From here on, the Check columns are merged only where the nested Select Case on
                ' _Type, Bui and Insp finds a branch. A combination that matches no branch leaves
                ' Check_1 to Check_4 untouched for this row, while CheckState and the flags above
                ' have already been merged.
                Select Case _Type
                    Case clsConst.InputType.A
                        ' Bui is matched as exact text, including the full-width digits, spaces
                        ' and brackets inside each label, so a label that differs in any character
                        ' matches no branch. The same part carries a different number and label
                        ' under each input type: 床 is 【 ２ 】 here but 【 ３ 】 under InputType.B.
                        Select Case Bui
                            Case "【 １ 】 基礎(構造)"
                                ' For this part, Insp 1 and 2 combine Check_1 with UnionString and
                                ' Check_2 with SelectMax. Insp 3 also runs Check_3 through
                                ' SelectMax, and Insp 4 and 5 merge Check_1 only. The helper a
                                ' column passes through decides how its values combine, so
                                ' swapping one changes the merged result.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = SelectMax(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ２ 】 床(構造)"
                                ' For 床, Insp 1 combines both columns with UnionString, while Insp
                                ' 2 uses the four-argument SelectMax instead.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        ' This SelectMax overload is invoked with Call, so any
                                        ' return value is discarded, and the accumulated Check_2
                                        ' and Check_1 can change only through the arguments
                                        ' passed. Check_2 and its cell come first, then Check_1
                                        ' and its cell. The two columns go through one call rather
                                        ' than two independent merges, so reordering the arguments
                                        ' changes which values are paired.
                                        Call SelectMax(Ph.Check_2, Ph.Check_1, DgvR.Cells(eCol.Check_2).Value, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ３ 】 柱及び梁(構造)"
                                ' Insp 1 and 2 both run Check_1 to Check_4 through UnionString.
                                ' Any other Insp merges no Check column for this part.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                        Ph.Check_4 = UnionString(Ph.Check_4, DgvR.Cells(eCol.Check_4).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                        Ph.Check_4 = UnionString(Ph.Check_4, DgvR.Cells(eCol.Check_4).Value)
                                End Select

                            Case "【 ４ 】 外壁１(構造)"
                                ' 外壁１ repeats the 基礎 layout: UnionString on Check_1 and SelectMax
                                ' on Check_2 for Insp 1 to 3, plus Check_3 for Insp 3, and Check_1
                                ' alone for Insp 4 and 5.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = SelectMax(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ４ 】 外壁２(構造)"
                                ' 外壁２ differs from 外壁１: Insp 3 merges Check_1 only and never
                                ' touches Check_3. Insp 4 merges Check_1 and Check_2 the same way
                                ' as Insp 1 and 2.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ５ 】 バルコニー(及び共用廊下)(構造)"
                                ' Only Insp 1 merges anything here, combining Check_1 to Check_3
                                ' with UnionString.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                End Select

                            Case "【 ６ 】 内壁(構造)"
                                ' Same layout as 基礎 and 外壁１. A change to one of these three parts
                                ' does not carry over to the others, because each has its own copy
                                ' of the branches.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = SelectMax(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ７ 】 天井(構造)"
                                ' Insp 1 merges three columns: Check_1 by UnionString, and Check_2
                                ' and Check_3 by SelectMax. Insp 2 and 3 merge Check_1 only.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = SelectMax(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ８ 】 コンクリート圧縮強度(構造)"
                                ' Insp 1 to 8 all merge Check_1 and Check_2 with UnionString. An
                                ' Insp of 0 or of 9 and above matches no branch, so no Check
                                ' column is merged.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 6
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 7
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 8
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select

                            Case "【 ９ 】 鉄筋探査(構造)"
                                ' Insp 1 to 6 all merge Check_1 to Check_3 with UnionString. Under
                                ' type A, every column of this part is combined as a string union,
                                ' unlike type B's 鉄筋探査 further down.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 6
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                End Select

                            Case "【１０】 外壁(雨水)"
                                ' The rainwater parts use UnionString throughout. Here Insp 1
                                ' merges Check_1 and Check_2, and Insp 2 merges Check_1 only.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１１】 内壁(雨水)"
                                ' For this part and the two that follow, only Insp 1 merges
                                ' anything, and only Check_1.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１２】 天井(雨水)"
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１３】 屋根(雨水)"
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                                ' Insp 1 to 5 each merge only Check_1 with UnionString. These
                                ' branches are identical, so any change must be repeated in each
                                ' Case to keep them alike.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１７】 オプション給排水設備・電気設備・ガス設備"
                                ' Insp 1 merges Check_1 to Check_3 and Insp 2 merges Check_1 and
                                ' Check_2, all by UnionString.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select
                        End Select

                    ' Input type B has its own label set and numbering, and no label is shared
                    ' with the A branch even where both name the same part: 鉄筋探査 is 【 ９ 】 under A
                    ' and 【１１】 here. The same column can also merge differently; 基礎 Check_1 goes
                    ' through SelectMax here but through UnionString under A.
                    Case clsConst.InputType.B
                        Select Case Bui
                            Case "【 １ 】 基礎(構造)"
                                ' Insp 1 and 2 merge Check_1 with SelectMax, and Insp 3 adds
                                ' Check_2. Insp 4 and 5 match but merge no Check column, so for
                                ' them the result carries only CheckState and the direction flags.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 2
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 4
                                    Case 5
                                End Select

                            Case "【 ２ 】 土台・床組(構造)"
                                ' This part has no counterpart label under type A. Only Insp 1
                                ' merges anything: Check_1 by UnionString and Check_2 by
                                ' SelectMax.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select

                            Case "【 ３ 】 床(構造)"
                                ' Insp 1 merges Check_1 by UnionString and Check_2 by SelectMax.
                                ' Insp 2 merges Check_1 alone.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                        ' Same paired four-argument call as type A's 床 Insp 2, but
                                        ' reached here by Insp 3. The return value is discarded in
                                        ' the same way, and the argument order again sets how
                                        ' Check_2 and Check_1 are paired.
                                        Call SelectMax(Ph.Check_2, Ph.Check_1, DgvR.Cells(eCol.Check_2).Value, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ４ 】 柱及び梁(構造)"
                                ' Insp 1 and 3 merge identically (UnionString on Check_1,
                                ' SelectMax on Check_2). Insp 2 uses the paired SelectMax call,
                                ' and Insp 4 merges Check_1 only.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        ' The same paired call as in 床 above, so Check_2 and
                                        ' Check_1 are again updated only through the arguments.
                                        Call SelectMax(Ph.Check_2, Ph.Check_1, DgvR.Cells(eCol.Check_2).Value, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ５ 】 外壁及び軒裏(構造)"
                                ' Only SelectMax is used for this part, and only on Check_1, for
                                ' Insp 1, 2 and 4. Insp 3, 5 and 6 match but merge no Check
                                ' column.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 2
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                    Case 4
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 5
                                    Case 6
                                End Select

                            Case "【 ６ 】 バルコニー(構造)"
                                ' Only Insp 1 merges, running Check_1 through SelectMax rather
                                ' than UnionString.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = SelectMax(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ７ 】 内壁(構造)"
                                ' Both Insp values merge Check_1 by UnionString and Check_2 by
                                ' SelectMax.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select

                            Case "【 ８ 】 天井(構造)"
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【 ９ 】 小屋組(下屋部分を含む)(構造)"
                                ' Only Insp 1 merges: Check_1 by UnionString and Check_2 by
                                ' SelectMax.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select

                            Case "【１０】 蟻害・腐朽等(構造)"
                                ' Insp 1 and 2 both merge Check_1 alone with UnionString.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１１】 鉄筋探査(構造)"
                                ' This part mixes helpers: Check_1 and Check_3 use UnionString and
                                ' Check_2 uses SelectMax. Type A's 鉄筋探査 uses UnionString for all
                                ' three columns, so editing one type's branch leaves the other
                                ' unchanged.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                End Select

                            Case "【１２】 コンクリート圧縮強度(構造)"
                                ' Insp 1 and 2 merge Check_1 by UnionString and Check_2 by
                                ' SelectMax, whereas type A's compression-strength part uses
                                ' UnionString for both columns.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = SelectMax(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select

                            Case "【１３】 外壁(雨水)"
                                ' Parts 【１３】, 【１４】, 【１５】 and 【１９】 match their Insp values but
                                ' merge no Check column, so selected rows there contribute only
                                ' CheckState and the direction flags.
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
                                Select Case Insp
                                    Case 1
                                End Select

                            Case "【１６】 内壁(雨水)"
                                ' Parts 【１６】 to 【１８】 merge only Check_1, via UnionString, and only
                                ' for Insp 1.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１７】 天井(雨水)"
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１８】 小屋組(雨水)"
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【１９】 屋根(雨水)"
                                Select Case Insp
                                    Case 1
                                    Case 2
                                End Select

                            Case "【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                                ' Mirrors type A's 【１６】 branch under a different label number:
                                ' Insp 1 to 5 each merge Check_1 alone with UnionString.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 3
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 4
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                    Case 5
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                End Select

                            Case "【２３】 オプション給排水設備・電気設備・ガス設備"
                                ' Mirrors type A's 【１７】: Insp 1 merges Check_1 to Check_3 and Insp
                                ' 2 merges Check_1 and Check_2, all by UnionString.
                                Select Case Insp
                                    Case 1
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                        Ph.Check_3 = UnionString(Ph.Check_3, DgvR.Cells(eCol.Check_3).Value)
                                    Case 2
                                        Ph.Check_1 = UnionString(Ph.Check_1, DgvR.Cells(eCol.Check_1).Value)
                                        Ph.Check_2 = UnionString(Ph.Check_2, DgvR.Cells(eCol.Check_2).Value)
                                End Select
                        End Select
                End Select

            End If


        Next

        ' Called once, after the whole grid has been folded, so ResetValue never sees a partial
        ' merge. It runs even when no visible row is ticked; Ph then reaches it exactly as New
        ' Photo created it.
        Call ResetValue(Ph)

    End Sub


End Class
