' Copies the check results carried by one Photo back into the inspection data held in _Data, then
' reloads the matching input page. ResetValue first has every page in tgFrmList save into _Data.
' It then picks a target section by _Type, by the heading text in Bui and by the 1-based Insp
' index, and writes the photo's CheckState and sub-checks into that section's fields. Last, the
' page stored under the key Bui reads _Data again. _Data is the state that all pages write and the
' current page reloads, and Bui serves both as the case label here and as the key into tgFrmList.
Partial Public Class FrmPhotos
    Inherits Form

    ''' <summary>
    ''' pPhoto is the photo whose check values go into _Data; the fields _Type, Bui and Insp must
    ''' already say where that photo belongs. The method returns nothing; its effect is the changed
    ''' _Data and the reloaded page. pPhoto is read only inside a matched branch, so a Nothing photo
    ''' fails there, while an unmatched Bui or Insp never reads it.
    ''' </summary>
    Private Sub ResetValue(ByVal pPhoto As Photo)

        ' Every page is asked to save into _Data before any photo field is set. The photo
        ' assignments below therefore come last among the writes before Read. If a page's Save
        ' writes the same fields, reversing these two steps would let that Save replace the values
        ' the photo carries.
        For Each m As cldBase In tgFrmList.Values
            ' The same _Data is handed to each page in the order tgFrmList.Values yields them;
            ' nothing here checks what each Save writes.
            m.Save(_Data)
        Next

        ' _Type chooses between the two field layouts. The A layout uses numbered sub-checks and
        ' some _loc fields; several B sections also take the directional values Check_e, Check_w,
        ' Check_s and Check_n. A _Type that is neither A nor B matches no case, so only the Save
        ' loop and the final Read take effect.
        Select Case _Type
            Case clsConst.InputType.A
                ' Bui is compared with the whole heading text, including its bracketed number and
                ' full-width characters. These literals must therefore equal the strings that set
                ' Bui and the keys of tgFrmList character for character. A heading with no case
                ' here sets no field in _Data.
                Select Case Bui
                    Case "【 １ 】 基礎(構造)"
                        ' Insp is a 1-based position within the heading, not the check number
                        ' itself. In this section Insp 1 writes Check2 and Insp 5 writes Check6,
                        ' so the field number is Insp + 1. An Insp outside 1 to 5 falls through,
                        ' and no field is set.
                        Select Case Insp
                            Case 1
                                ' CheckState goes to the item's main field, and Check_1, Check_2
                                ' and so on go to its lettered sub-fields in order. Each case sets
                                ' only as many sub-fields as its item has, so any further photo
                                ' values are not read.
                                _Data.A01.Check2 = pPhoto.CheckState
                                _Data.A01.Check2_a = pPhoto.Check_1
                                _Data.A01.Check2_b = pPhoto.Check_2
                            Case 2
                                _Data.A01.Check3 = pPhoto.CheckState
                                _Data.A01.Check3_a = pPhoto.Check_1
                                _Data.A01.Check3_b = pPhoto.Check_2
                            Case 3
                                _Data.A01.Check4 = pPhoto.CheckState
                                _Data.A01.Check4_a = pPhoto.Check_1
                                _Data.A01.Check4_b = pPhoto.Check_2
                                ' Item 3 is the only item in this section with a third sub-field,
                                ' so only this case reads Check_3.
                                _Data.A01.Check4_c = pPhoto.Check_3
                            Case 4
                                _Data.A01.Check5 = pPhoto.CheckState
                                _Data.A01.Check5_a = pPhoto.Check_1
                            Case 5
                                _Data.A01.Check6 = pPhoto.CheckState
                                _Data.A01.Check6_a = pPhoto.Check_1
                        End Select

                    ' This section has no offset: Insp 1 writes Check1 and Insp 2 writes Check2.
                    ' The sub-fields are named a1/a2 for item 1 but a/b for item 2, though both
                    ' take Check_1 then Check_2.
                    Case "【 ２ 】 床(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A02.Check1 = pPhoto.CheckState
                                _Data.A02.Check1_a1 = pPhoto.Check_1
                                _Data.A02.Check1_a2 = pPhoto.Check_2
                            Case 2
                                _Data.A02.Check2 = pPhoto.CheckState
                                _Data.A02.Check2_a = pPhoto.Check_1
                                _Data.A02.Check2_b = pPhoto.Check_2
                        End Select
                    ' Both items here take four sub-checks, Check_1 to Check_4 in order into a1 to
                    ' a4. This is the only section in the method that reads Check_4.
                    Case "【 ３ 】 柱及び梁(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A03.Check1 = pPhoto.CheckState
                                _Data.A03.Check1_a1 = pPhoto.Check_1
                                _Data.A03.Check1_a2 = pPhoto.Check_2
                                _Data.A03.Check1_a3 = pPhoto.Check_3
                                _Data.A03.Check1_a4 = pPhoto.Check_4
                            Case 2
                                _Data.A03.Check2 = pPhoto.CheckState
                                _Data.A03.Check2_a1 = pPhoto.Check_1
                                _Data.A03.Check2_a2 = pPhoto.Check_2
                                _Data.A03.Check2_a3 = pPhoto.Check_3
                                _Data.A03.Check2_a4 = pPhoto.Check_4
                        End Select
                    ' 外壁 is split over two headings, each with its own data section. 外壁１ writes
                    ' A04_1 with the same Insp + 1 offset and the same sub-field counts as the 基礎
                    ' section above: Insp 1 writes Check2, and Insp 3 writes Check4 with three
                    ' sub-fields.
                    Case "【 ４ 】 外壁１(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A04_1.Check2 = pPhoto.CheckState
                                _Data.A04_1.Check2_a = pPhoto.Check_1
                                _Data.A04_1.Check2_b = pPhoto.Check_2
                            Case 2
                                _Data.A04_1.Check3 = pPhoto.CheckState
                                _Data.A04_1.Check3_a = pPhoto.Check_1
                                _Data.A04_1.Check3_b = pPhoto.Check_2
                            Case 3
                                _Data.A04_1.Check4 = pPhoto.CheckState
                                _Data.A04_1.Check4_a = pPhoto.Check_1
                                _Data.A04_1.Check4_b = pPhoto.Check_2
                                _Data.A04_1.Check4_c = pPhoto.Check_3
                            Case 4
                                _Data.A04_1.Check5 = pPhoto.CheckState
                                _Data.A04_1.Check5_a = pPhoto.Check_1
                            Case 5
                                _Data.A04_1.Check6 = pPhoto.CheckState
                                _Data.A04_1.Check6_a = pPhoto.Check_1
                        End Select
                    ' 外壁２ writes A04_2 with no offset, Insp n to Check n. Its sub-field counts
                    ' differ from 外壁１: items 3 and 5 take one sub-field, item 4 takes two.
                    Case "【 ４ 】 外壁２(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A04_2.Check1 = pPhoto.CheckState
                                _Data.A04_2.Check1_a = pPhoto.Check_1
                                _Data.A04_2.Check1_b = pPhoto.Check_2
                            Case 2
                                _Data.A04_2.Check2 = pPhoto.CheckState
                                _Data.A04_2.Check2_a = pPhoto.Check_1
                                _Data.A04_2.Check2_b = pPhoto.Check_2
                            Case 3
                                _Data.A04_2.Check3 = pPhoto.CheckState
                                _Data.A04_2.Check3_a = pPhoto.Check_1
                            Case 4
                                _Data.A04_2.Check4 = pPhoto.CheckState
                                _Data.A04_2.Check4_a = pPhoto.Check_1
                                _Data.A04_2.Check4_b = pPhoto.Check_2
                            Case 5
                                _Data.A04_2.Check5 = pPhoto.CheckState
                                _Data.A04_2.Check5_a = pPhoto.Check_1
                        End Select
                    ' This section has a single item, so any Insp other than 1 leaves A05
                    ' unchanged.
                    Case "【 ５ 】 バルコニー(及び共用廊下)(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A05.Check1 = pPhoto.CheckState
                                _Data.A05.Check1_a1 = pPhoto.Check_1
                                _Data.A05.Check1_a2 = pPhoto.Check_2
                                _Data.A05.Check1_a3 = pPhoto.Check_3
                        End Select
                    ' No offset here, Insp n to Check n for n from 1 to 5; item 3 is the one that
                    ' also reads Check_3 into _c.
                    Case "【 ６ 】 内壁(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A06.Check1 = pPhoto.CheckState
                                _Data.A06.Check1_a = pPhoto.Check_1
                                _Data.A06.Check1_b = pPhoto.Check_2
                            Case 2
                                _Data.A06.Check2 = pPhoto.CheckState
                                _Data.A06.Check2_a = pPhoto.Check_1
                                _Data.A06.Check2_b = pPhoto.Check_2
                            Case 3
                                _Data.A06.Check3 = pPhoto.CheckState
                                _Data.A06.Check3_a = pPhoto.Check_1
                                _Data.A06.Check3_b = pPhoto.Check_2
                                _Data.A06.Check3_c = pPhoto.Check_3
                            Case 4
                                _Data.A06.Check4 = pPhoto.CheckState
                                _Data.A06.Check4_a = pPhoto.Check_1
                            Case 5
                                _Data.A06.Check5 = pPhoto.CheckState
                                _Data.A06.Check5_a = pPhoto.Check_1
                        End Select
                    ' Item 1 takes three sub-fields from Check_1 to Check_3; items 2 and 3 take
                    ' only Check_1.
                    Case "【 ７ 】 天井(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A07.Check1 = pPhoto.CheckState
                                _Data.A07.Check1_a = pPhoto.Check_1
                                _Data.A07.Check1_b = pPhoto.Check_2
                                _Data.A07.Check1_c = pPhoto.Check_3
                            Case 2
                                _Data.A07.Check2 = pPhoto.CheckState
                                _Data.A07.Check2_a = pPhoto.Check_1
                            Case 3
                                _Data.A07.Check3 = pPhoto.CheckState
                                _Data.A07.Check3_a = pPhoto.Check_1
                        End Select
                    ' Items here start at Check4, so the field number is Insp + 3: Insp 1 writes
                    ' Check4 and Insp 8 writes Check11. Check_1 goes to a _loc field and Check_2
                    ' to _a. The photo's first sub-check therefore fills a different kind of field
                    ' here than in the sections above.
                    Case "【 ８ 】 コンクリート圧縮強度(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A08.Check4 = pPhoto.CheckState
                                _Data.A08.Check4_loc = pPhoto.Check_1
                                _Data.A08.Check4_a = pPhoto.Check_2
                            Case 2
                                _Data.A08.Check5 = pPhoto.CheckState
                                _Data.A08.Check5_loc = pPhoto.Check_1
                                _Data.A08.Check5_a = pPhoto.Check_2
                            Case 3
                                _Data.A08.Check6 = pPhoto.CheckState
                                _Data.A08.Check6_loc = pPhoto.Check_1
                                _Data.A08.Check6_a = pPhoto.Check_2
                            Case 4
                                _Data.A08.Check7 = pPhoto.CheckState
                                _Data.A08.Check7_loc = pPhoto.Check_1
                                _Data.A08.Check7_a = pPhoto.Check_2
                            Case 5
                                _Data.A08.Check8 = pPhoto.CheckState
                                _Data.A08.Check8_loc = pPhoto.Check_1
                                _Data.A08.Check8_a = pPhoto.Check_2
                            Case 6
                                _Data.A08.Check9 = pPhoto.CheckState
                                _Data.A08.Check9_loc = pPhoto.Check_1
                                _Data.A08.Check9_a = pPhoto.Check_2
                            Case 7
                                _Data.A08.Check10 = pPhoto.CheckState
                                _Data.A08.Check10_loc = pPhoto.Check_1
                                _Data.A08.Check10_a = pPhoto.Check_2
                            Case 8
                                _Data.A08.Check11 = pPhoto.CheckState
                                _Data.A08.Check11_loc = pPhoto.Check_1
                                _Data.A08.Check11_a = pPhoto.Check_2
                        End Select
                    ' Items start at Check2, so the field number is Insp + 1, and Insp 6 writes
                    ' Check7. Every item takes three values: Check_1 into _loc, Check_2 into _1a
                    ' and Check_3 into _2a.
                    Case "【 ９ 】 鉄筋探査(構造)"
                        Select Case Insp
                            Case 1
                                _Data.A09.Check2 = pPhoto.CheckState
                                _Data.A09.Check2_loc = pPhoto.Check_1
                                _Data.A09.Check2_1a = pPhoto.Check_2
                                _Data.A09.Check2_2a = pPhoto.Check_3
                            Case 2
                                _Data.A09.Check3 = pPhoto.CheckState
                                _Data.A09.Check3_loc = pPhoto.Check_1
                                _Data.A09.Check3_1a = pPhoto.Check_2
                                _Data.A09.Check3_2a = pPhoto.Check_3
                            Case 3
                                _Data.A09.Check4 = pPhoto.CheckState
                                _Data.A09.Check4_loc = pPhoto.Check_1
                                _Data.A09.Check4_1a = pPhoto.Check_2
                                _Data.A09.Check4_2a = pPhoto.Check_3
                            Case 4
                                _Data.A09.Check5 = pPhoto.CheckState
                                _Data.A09.Check5_loc = pPhoto.Check_1
                                _Data.A09.Check5_1a = pPhoto.Check_2
                                _Data.A09.Check5_2a = pPhoto.Check_3
                            Case 5
                                _Data.A09.Check6 = pPhoto.CheckState
                                _Data.A09.Check6_loc = pPhoto.Check_1
                                _Data.A09.Check6_1a = pPhoto.Check_2
                                _Data.A09.Check6_2a = pPhoto.Check_3
                            Case 6
                                _Data.A09.Check7 = pPhoto.CheckState
                                _Data.A09.Check7_loc = pPhoto.Check_1
                                _Data.A09.Check7_1a = pPhoto.Check_2
                                _Data.A09.Check7_2a = pPhoto.Check_3
                        End Select
                    ' Item 1 fills a1 and a2 from Check_1 and Check_2; item 2 has one sub-field,
                    ' _a, from Check_1.
                    Case "【１０】 外壁(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.A10.Check1 = pPhoto.CheckState
                                _Data.A10.Check1_a1 = pPhoto.Check_1
                                _Data.A10.Check1_a2 = pPhoto.Check_2
                            Case 2
                                _Data.A10.Check2 = pPhoto.CheckState
                                _Data.A10.Check2_a = pPhoto.Check_1
                        End Select
                    ' Single-item section; only Insp 1 writes, with one sub-field from Check_1.
                    Case "【１１】 内壁(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.A11.Check1 = pPhoto.CheckState
                                _Data.A11.Check1_a = pPhoto.Check_1
                        End Select
                    ' Single-item section with the same shape as the one above, writing A12
                    ' instead.
                    Case "【１２】 天井(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.A12.Check1 = pPhoto.CheckState
                                _Data.A12.Check1_a = pPhoto.Check_1
                        End Select
                    ' The only item here writes Check4, not Check1, so Insp 1 maps to field number
                    ' 4 in A13.
                    Case "【１３】 屋根(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.A13.Check4 = pPhoto.CheckState
                                _Data.A13.Check4_a = pPhoto.Check_1
                        End Select
                    ' Five items, each with CheckState and one sub-field from Check_1, Insp n
                    ' writing Check n. B22 in the B branch has the same shape.
                    Case "【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                        Select Case Insp
                            Case 1
                                _Data.A16.Check1 = pPhoto.CheckState
                                _Data.A16.Check1_a = pPhoto.Check_1
                            Case 2
                                _Data.A16.Check2 = pPhoto.CheckState
                                _Data.A16.Check2_a = pPhoto.Check_1
                            Case 3
                                _Data.A16.Check3 = pPhoto.CheckState
                                _Data.A16.Check3_a = pPhoto.Check_1
                            Case 4
                                _Data.A16.Check4 = pPhoto.CheckState
                                _Data.A16.Check4_a = pPhoto.Check_1
                            Case 5
                                _Data.A16.Check5 = pPhoto.CheckState
                                _Data.A16.Check5_a = pPhoto.Check_1
                        End Select
                    ' In item 1, Check_1 fills _loc and Check_2 and Check_3 fill _a and _b. Item 2
                    ' has no _loc, so Check_1 fills _a and Check_2 fills _b. The photo's
                    ' sub-checks shift by one place between the two items.
                    Case "【１７】 オプション給排水設備・電気設備・ガス設備"
                        Select Case Insp
                            Case 1
                                _Data.A17.Check1 = pPhoto.CheckState
                                _Data.A17.Check1_loc = pPhoto.Check_1
                                _Data.A17.Check1_a = pPhoto.Check_2
                                _Data.A17.Check1_b = pPhoto.Check_3
                            Case 2
                                _Data.A17.Check2 = pPhoto.CheckState
                                _Data.A17.Check2_a = pPhoto.Check_1
                                _Data.A17.Check2_b = pPhoto.Check_2
                        End Select
                End Select
            ' In the B layout, the directional sections put Check_e, Check_w, Check_s and Check_n
            ' into _a_E, _a_W, _a_S and _a_N. Any lettered field after those is filled from
            ' Check_1 onward.
            Case clsConst.InputType.B
                Select Case Bui
                    ' This heading text also appears in the A branch; _Type has already chosen the
                    ' branch, so this case writes B01. Field numbers are Insp + 1 here too, from
                    ' Check2 for Insp 1 to Check6 for Insp 5.
                    Case "【 １ 】 基礎(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B01.Check2 = pPhoto.CheckState
                                ' Each directional value goes to the field with the matching
                                ' letter, and the four are set together in every directional case.
                                _Data.B01.Check2_a_E = pPhoto.Check_e
                                _Data.B01.Check2_a_W = pPhoto.Check_w
                                _Data.B01.Check2_a_S = pPhoto.Check_s
                                _Data.B01.Check2_a_N = pPhoto.Check_n
                                ' The directions fill the _a fields, so Check_1 moves to _b. In
                                ' item 3, Check_2 also goes to _c.
                                _Data.B01.Check2_b = pPhoto.Check_1
                            Case 2
                                _Data.B01.Check3 = pPhoto.CheckState
                                _Data.B01.Check3_a_E = pPhoto.Check_e
                                _Data.B01.Check3_a_W = pPhoto.Check_w
                                _Data.B01.Check3_a_S = pPhoto.Check_s
                                _Data.B01.Check3_a_N = pPhoto.Check_n
                                _Data.B01.Check3_b = pPhoto.Check_1
                            Case 3
                                _Data.B01.Check4 = pPhoto.CheckState
                                _Data.B01.Check4_a_E = pPhoto.Check_e
                                _Data.B01.Check4_a_W = pPhoto.Check_w
                                _Data.B01.Check4_a_S = pPhoto.Check_s
                                _Data.B01.Check4_a_N = pPhoto.Check_n
                                _Data.B01.Check4_b = pPhoto.Check_1
                                _Data.B01.Check4_c = pPhoto.Check_2
                            Case 4
                                ' Items 4 and 5 have no lettered field after the directions, so
                                ' Check_1 is not read for them.
                                _Data.B01.Check5 = pPhoto.CheckState
                                _Data.B01.Check5_a_E = pPhoto.Check_e
                                _Data.B01.Check5_a_W = pPhoto.Check_w
                                _Data.B01.Check5_a_S = pPhoto.Check_s
                                _Data.B01.Check5_a_N = pPhoto.Check_n
                            Case 5
                                _Data.B01.Check6 = pPhoto.CheckState
                                _Data.B01.Check6_a_E = pPhoto.Check_e
                                _Data.B01.Check6_a_W = pPhoto.Check_w
                                _Data.B01.Check6_a_S = pPhoto.Check_s
                                _Data.B01.Check6_a_N = pPhoto.Check_n
                        End Select
                    ' One item with two sub-fields, Check_1 into _a and Check_2 into _b.
                    Case "【 ２ 】 土台・床組(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B02.Check1 = pPhoto.CheckState
                                _Data.B02.Check1_a = pPhoto.Check_1
                                _Data.B02.Check1_b = pPhoto.Check_2
                        End Select
                    ' The 床 heading is 【 ２ 】 in the A branch but 【 ３ 】 here, so each branch must
                    ' keep its own heading strings. Items 1 and 3 take two sub-fields, item 2
                    ' takes one.
                    Case "【 ３ 】 床(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B03.Check1 = pPhoto.CheckState
                                _Data.B03.Check1_a = pPhoto.Check_1
                                _Data.B03.Check1_b = pPhoto.Check_2
                            Case 2
                                _Data.B03.Check2 = pPhoto.CheckState
                                _Data.B03.Check2_a = pPhoto.Check_1
                            Case 3
                                _Data.B03.Check3 = pPhoto.CheckState
                                _Data.B03.Check3_a = pPhoto.Check_1
                                _Data.B03.Check3_b = pPhoto.Check_2
                        End Select
                    ' Insp n writes Check n for four items. Items 1 to 3 take _a and _b; item 4
                    ' takes only _a.
                    Case "【 ４ 】 柱及び梁(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B04.Check1 = pPhoto.CheckState
                                _Data.B04.Check1_a = pPhoto.Check_1
                                _Data.B04.Check1_b = pPhoto.Check_2
                            Case 2
                                _Data.B04.Check2 = pPhoto.CheckState
                                _Data.B04.Check2_a = pPhoto.Check_1
                                _Data.B04.Check2_b = pPhoto.Check_2
                            Case 3
                                _Data.B04.Check3 = pPhoto.CheckState
                                _Data.B04.Check3_a = pPhoto.Check_1
                                _Data.B04.Check3_b = pPhoto.Check_2
                            Case 4
                                _Data.B04.Check4 = pPhoto.CheckState
                                _Data.B04.Check4_a = pPhoto.Check_1
                        End Select
                    ' B05 follows B01's scheme with Insp + 1 numbering, up to Insp 6 writing
                    ' Check7. Items 1, 2 and 4 also take a _b field from Check_1 after the
                    ' directions; items 3, 5 and 6 take the directions only.
                    Case "【 ５ 】 外壁及び軒裏(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B05.Check2 = pPhoto.CheckState
                                _Data.B05.Check2_a_E = pPhoto.Check_e
                                _Data.B05.Check2_a_W = pPhoto.Check_w
                                _Data.B05.Check2_a_S = pPhoto.Check_s
                                _Data.B05.Check2_a_N = pPhoto.Check_n
                                _Data.B05.Check2_b = pPhoto.Check_1
                            Case 2
                                _Data.B05.Check3 = pPhoto.CheckState
                                _Data.B05.Check3_a_E = pPhoto.Check_e
                                _Data.B05.Check3_a_W = pPhoto.Check_w
                                _Data.B05.Check3_a_S = pPhoto.Check_s
                                _Data.B05.Check3_a_N = pPhoto.Check_n
                                _Data.B05.Check3_b = pPhoto.Check_1
                            Case 3
                                _Data.B05.Check4 = pPhoto.CheckState
                                _Data.B05.Check4_a_E = pPhoto.Check_e
                                _Data.B05.Check4_a_W = pPhoto.Check_w
                                _Data.B05.Check4_a_S = pPhoto.Check_s
                                _Data.B05.Check4_a_N = pPhoto.Check_n
                            Case 4
                                _Data.B05.Check5 = pPhoto.CheckState
                                _Data.B05.Check5_a_E = pPhoto.Check_e
                                _Data.B05.Check5_a_W = pPhoto.Check_w
                                _Data.B05.Check5_a_S = pPhoto.Check_s
                                _Data.B05.Check5_a_N = pPhoto.Check_n
                                _Data.B05.Check5_b = pPhoto.Check_1
                            Case 5
                                _Data.B05.Check6 = pPhoto.CheckState
                                _Data.B05.Check6_a_E = pPhoto.Check_e
                                _Data.B05.Check6_a_W = pPhoto.Check_w
                                _Data.B05.Check6_a_S = pPhoto.Check_s
                                _Data.B05.Check6_a_N = pPhoto.Check_n
                            Case 6
                                _Data.B05.Check7 = pPhoto.CheckState
                                _Data.B05.Check7_a_E = pPhoto.Check_e
                                _Data.B05.Check7_a_W = pPhoto.Check_w
                                _Data.B05.Check7_a_S = pPhoto.Check_s
                                _Data.B05.Check7_a_N = pPhoto.Check_n
                        End Select
                    ' Single directional item; Check_1 fills _b after the four directions.
                    Case "【 ６ 】 バルコニー(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B06.Check1 = pPhoto.CheckState
                                _Data.B06.Check1_a_E = pPhoto.Check_e
                                _Data.B06.Check1_a_W = pPhoto.Check_w
                                _Data.B06.Check1_a_S = pPhoto.Check_s
                                _Data.B06.Check1_a_N = pPhoto.Check_n
                                _Data.B06.Check1_b = pPhoto.Check_1
                        End Select
                    ' Two items, each taking Check_1 and Check_2 into _a and _b.
                    Case "【 ７ 】 内壁(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B07.Check1 = pPhoto.CheckState
                                _Data.B07.Check1_a = pPhoto.Check_1
                                _Data.B07.Check1_b = pPhoto.Check_2
                            Case 2
                                _Data.B07.Check2 = pPhoto.CheckState
                                _Data.B07.Check2_a = pPhoto.Check_1
                                _Data.B07.Check2_b = pPhoto.Check_2
                        End Select
                    ' Single item with one sub-field.
                    Case "【 ８ 】 天井(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B08.Check1 = pPhoto.CheckState
                                _Data.B08.Check1_a = pPhoto.Check_1
                        End Select
                    ' Single item with two sub-fields from Check_1 and Check_2.
                    Case "【 ９ 】 小屋組(下屋部分を含む)(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B09.Check1 = pPhoto.CheckState
                                _Data.B09.Check1_a = pPhoto.Check_1
                                _Data.B09.Check1_b = pPhoto.Check_2
                        End Select
                    ' B10 starts at Check2, so Insp 1 writes Check2 and Insp 2 writes Check3.
                    Case "【１０】 蟻害・腐朽等(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B10.Check2 = pPhoto.CheckState
                                _Data.B10.Check2_a = pPhoto.Check_1
                            Case 2
                                _Data.B10.Check3 = pPhoto.CheckState
                                _Data.B10.Check3_a = pPhoto.Check_1
                        End Select
                    ' Item 1 reads Check_1 into _loc, then Check_2 and Check_3 into _1a and _2a.
                    ' Item 2 sets no _loc and puts Check_1 into _1a, so the same photo sub-check
                    ' lands in a different kind of field depending on Insp.
                    Case "【１１】 鉄筋探査(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B11.Check2 = pPhoto.CheckState
                                _Data.B11.Check2_loc = pPhoto.Check_1
                                _Data.B11.Check2_1a = pPhoto.Check_2
                                _Data.B11.Check2_2a = pPhoto.Check_3
                            Case 2
                                _Data.B11.Check3 = pPhoto.CheckState
                                _Data.B11.Check3_1a = pPhoto.Check_1
                                _Data.B11.Check3_2a = pPhoto.Check_2
                        End Select
                    ' Insp + 1 numbering again: Insp 1 writes Check2 and Insp 2 writes Check3,
                    ' each with _loc from Check_1 and _a from Check_2.
                    Case "【１２】 コンクリート圧縮強度(構造)"
                        Select Case Insp
                            Case 1
                                _Data.B12.Check2 = pPhoto.CheckState
                                _Data.B12.Check2_loc = pPhoto.Check_1
                                _Data.B12.Check2_a = pPhoto.Check_2
                            Case 2
                                _Data.B12.Check3 = pPhoto.CheckState
                                _Data.B12.Check3_loc = pPhoto.Check_1
                                _Data.B12.Check3_a = pPhoto.Check_2
                        End Select
                    ' B13 and B14 below each have two items with the directions only and no
                    ' lettered field, so Check_1 and later values are not read. Insp n writes
                    ' Check n.
                    Case "【１３】 外壁(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B13.Check1 = pPhoto.CheckState
                                _Data.B13.Check1_a_E = pPhoto.Check_e
                                _Data.B13.Check1_a_W = pPhoto.Check_w
                                _Data.B13.Check1_a_S = pPhoto.Check_s
                                _Data.B13.Check1_a_N = pPhoto.Check_n
                            Case 2
                                _Data.B13.Check2 = pPhoto.CheckState
                                _Data.B13.Check2_a_E = pPhoto.Check_e
                                _Data.B13.Check2_a_W = pPhoto.Check_w
                                _Data.B13.Check2_a_S = pPhoto.Check_s
                                _Data.B13.Check2_a_N = pPhoto.Check_n
                        End Select
                    ' Same shape as B13, writing B14.
                    Case "【１４】 軒裏(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B14.Check1 = pPhoto.CheckState
                                _Data.B14.Check1_a_E = pPhoto.Check_e
                                _Data.B14.Check1_a_W = pPhoto.Check_w
                                _Data.B14.Check1_a_S = pPhoto.Check_s
                                _Data.B14.Check1_a_N = pPhoto.Check_n
                            Case 2
                                _Data.B14.Check2 = pPhoto.CheckState
                                _Data.B14.Check2_a_E = pPhoto.Check_e
                                _Data.B14.Check2_a_W = pPhoto.Check_w
                                _Data.B14.Check2_a_S = pPhoto.Check_s
                                _Data.B14.Check2_a_N = pPhoto.Check_n
                        End Select
                    ' Single directional item with no lettered field.
                    Case "【１５】 バルコニー(及び共用廊下)(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B15.Check1 = pPhoto.CheckState
                                _Data.B15.Check1_a_E = pPhoto.Check_e
                                _Data.B15.Check1_a_W = pPhoto.Check_w
                                _Data.B15.Check1_a_S = pPhoto.Check_s
                                _Data.B15.Check1_a_N = pPhoto.Check_n
                        End Select
                    ' Single item with one sub-field from Check_1.
                    Case "【１６】 内壁(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B16.Check1 = pPhoto.CheckState
                                _Data.B16.Check1_a = pPhoto.Check_1
                        End Select
                    ' The only item writes Check2, so Insp 1 maps to field number 2 in B17.
                    Case "【１７】 天井(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B17.Check2 = pPhoto.CheckState
                                _Data.B17.Check2_a = pPhoto.Check_1
                        End Select
                    ' Single item with one sub-field from Check_1.
                    Case "【１８】 小屋組(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B18.Check1 = pPhoto.CheckState
                                _Data.B18.Check1_a = pPhoto.Check_1
                        End Select
                    ' Two directional items, Insp n to Check n, with no lettered field.
                    Case "【１９】 屋根(雨水)"
                        Select Case Insp
                            Case 1
                                _Data.B19.Check1 = pPhoto.CheckState
                                _Data.B19.Check1_a_E = pPhoto.Check_e
                                _Data.B19.Check1_a_W = pPhoto.Check_w
                                _Data.B19.Check1_a_S = pPhoto.Check_s
                                _Data.B19.Check1_a_N = pPhoto.Check_n
                            Case 2
                                _Data.B19.Check2 = pPhoto.CheckState
                                _Data.B19.Check2_a_E = pPhoto.Check_e
                                _Data.B19.Check2_a_W = pPhoto.Check_w
                                _Data.B19.Check2_a_S = pPhoto.Check_s
                                _Data.B19.Check2_a_N = pPhoto.Check_n
                        End Select
                    ' Same shape as the A16 case: five items, each with one sub-field from
                    ' Check_1.
                    Case "【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】"
                        Select Case Insp
                            Case 1
                                _Data.B22.Check1 = pPhoto.CheckState
                                _Data.B22.Check1_a = pPhoto.Check_1
                            Case 2
                                _Data.B22.Check2 = pPhoto.CheckState
                                _Data.B22.Check2_a = pPhoto.Check_1
                            Case 3
                                _Data.B22.Check3 = pPhoto.CheckState
                                _Data.B22.Check3_a = pPhoto.Check_1
                            Case 4
                                _Data.B22.Check4 = pPhoto.CheckState
                                _Data.B22.Check4_a = pPhoto.Check_1
                            Case 5
                                _Data.B22.Check5 = pPhoto.CheckState
                                _Data.B22.Check5_a = pPhoto.Check_1
                        End Select
                    ' Same shape as A17: item 1 takes _loc, _a and _b from Check_1 to Check_3;
                    ' item 2 takes _a and _b from Check_1 and Check_2.
                    Case "【２３】 オプション給排水設備・電気設備・ガス設備"
                        Select Case Insp
                            Case 1
                                _Data.B23.Check1 = pPhoto.CheckState
                                _Data.B23.Check1_loc = pPhoto.Check_1
                                _Data.B23.Check1_a = pPhoto.Check_2
                                _Data.B23.Check1_b = pPhoto.Check_3
                            Case 2
                                _Data.B23.Check2 = pPhoto.CheckState
                                _Data.B23.Check2_a = pPhoto.Check_1
                                _Data.B23.Check2_b = pPhoto.Check_2
                        End Select
                End Select
        End Select

        ' This runs after every assignment, so the page reads the values just written. The page is
        ' looked up by Bui itself, so Bui must be a key of tgFrmList even when no case above
        ' matched. The other pages that saved at the start are not asked to Read here.
        CType(tgFrmList.Item(Bui), cldBase).Read(_Data)

    End Sub

End Class
