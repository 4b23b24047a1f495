''' <summary>
''' Fills the type B report workbook held by Creator from one Inspection. Each public sheet method
''' selects its sheet by name, writes ■ or □ and text into cells addressed by "**" markers, and
''' returns False instead of throwing when something fails. The exceptions are the lines in 現況写真
''' that run before its Try.
''' </summary>
Public Class clsExcelTypeB

    ''' <summary>
    ''' Each member name is passed through ToString to SheetNo2 as a sheet name. A member therefore
    ''' has to match a sheet name in the template workbook exactly, and renaming a member means
    ''' renaming the sheet too.
    ''' </summary>
    Public Enum Report
        重要事項説明用
        第1面
        第2面
        第3面
        第4面
        第5面
        第6面
        第7面
        第8面
        第9面
        第10面
        第11面
        第12面
        第13面
        第14面
        第15面
        第16面
        第17面
        現況写真
    End Enum

    Private iUpperCol As Integer = 14
    Private iUpperRow As Integer = 6
    Private iLowerCol As Integer = 14
    Private iLowerRow As Integer = 34
    Private iResultAriCol As Integer = 18
    Private iResultNasiCol As Integer = 21
    Private iResultFukaCol As Integer = 24
    Private iResultBuiCol As Integer = 32
    Private iUpperResultRow As Integer = 1
    Private iLowerResultRow As Integer = 29
    Private iUpperBikouCol As Integer = 15
    Private iUpperBikouRow As Integer = 25
    Private iLowerBikouCol As Integer = 15
    Private iLowerBikouRow As Integer = 53

    ''' <summary>
    ''' Every sheet method changes Creator.SheetNo, so all cell writes depend on the sheet that was
    ''' selected last. Calling a sheet method from outside leaves that sheet selected.
    ''' </summary>
    Friend WithEvents Creator As JalvoRia.ExcelCreator.Creator
    Private FilePath As String
    ''' <summary>
    ''' Every sheet method reads Info and the B01 to B23 sections. A section that is Nothing makes
    ''' the method that reads it throw inside its Try and return False. Only 現況写真 checks each
    ''' section for Nothing before use.
    ''' </summary>
    Private Data As Inspection

    ''' <summary>
    ''' The private parameterless constructor blocks creating an instance without a Creator and
    ''' data.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Stores the Creator reference and the data. Nothing in this class opens or saves the
    ''' workbook.
    ''' </summary>
    Public Sub New(ByRef pCreator As JalvoRia.ExcelCreator.Creator, pFilePath As String, ByVal pData As Inspection)
        Me.Creator = pCreator
        Me.FilePath = pFilePath
        Me.Data = pData
    End Sub

    ''' <summary>
    ''' Fills every sheet in a fixed order and returns True only when all nineteen sheet methods
    ''' returned True. Failures inside a sheet method are swallowed there and show up here only as
    ''' False; 現況写真 is the only method that also shows a message.
    ''' </summary>
    Public Function Create() As Boolean

        ' Response starts at True so that the first And simply passes on the first sheet's result.
        ' True And False is False, and once Response is False no later True can bring it back, so
        ' one failed sheet is enough to make Create return False. When all nineteen methods return
        ' True it stays True.
        Dim Response As Boolean = True

        ' This uses And, not AndAlso, so every sheet method runs even after an earlier one
        ' returned False. One failed sheet does not leave the later sheets unfilled.
        Response = Response And 重要事項説明用()
        ' 第1面 reads only Data.Info among the sections, so a missing B section never makes it fail.
        ' Only a missing Info, a failed write or a missing sheet name does.
        Response = Response And 第1面()
        ' 第2面 repeats the summary and also reads B20, so it needs Info and every section from B01
        ' to B20 to be set. If any of them is Nothing, it returns False after filling only the
        ' cells written before that point.
        Response = Response And 第2面()
        Response = Response And 第3面()
        Response = Response And 第4面()
        ' From here to 第14面 each sheet reads only its own sections: 第5面 B01, 第6面 B02 and B03, 第7面
        ' B04, 第8面 B05, 第9面 B06 and B07, 第10面 B08 and B09, 第11面 B10, 第12面 B11 and B12, 第13面 B13 to
        ' B16, 第14面 B17 to B19. A section that is Nothing therefore fails its own detail sheet as
        ' well as the two summary sheets.
        Response = Response And 第5面()
        Response = Response And 第6面()
        Response = Response And 第7面()
        Response = Response And 第8面()
        Response = Response And 第9面()
        Response = Response And 第10面()
        Response = Response And 第11面()
        Response = Response And 第12面()
        Response = Response And 第13面()
        Response = Response And 第14面()
        ' 第15面 reads only B20. That is the item whose document flags 第2面 also turns into a text
        ' list.
        Response = Response And 第15面()
        ' 第16面 reads only B21. No summary sheet reads B21, so its result never reaches the overall
        ' judgment.
        Response = Response And 第16面()
        ' 第17面 reads B22 and B23 only. Like B21, these two sections take no part in either summary
        ' sheet or the judgment.
        Response = Response And 第17面()
        ' The photo sheets run last. That method copies and deletes sheets and leaves SheetNo on
        ' the last copy it filled.
        Response = Response And 現況写真()

        ' Selects sheet index 0 again after the photo copies moved the current sheet.
        Creator.SheetNo = 0

        ' A single Boolean stands for all nineteen sheets, so a caller that receives False cannot
        ' tell from it which sheet failed or how far that sheet got.
        Return Response
    End Function

    ''' <summary>
    ''' run: 重要事項説明用
    ''' </summary>
    ''' <returns>boolean</returns>
    Public Function 重要事項説明用() As Boolean

        ' Fills the summary sheet. Every checkbox in a group is written in every branch, so no
        ' template placeholder is left in any group whatever the stored code. flagFuka records
        ' whether any item was judged 1 and drives the overall judgment at the end.
        Dim Response As Boolean = False

        ' _DT is shared by the creation date and the inspection date below. TryParse overwrites it
        ' on every call and sets DateTime.MinValue when parsing fails, so a value from the first
        ' conversion can never leak into the second.
        Dim _DT As DateTime

        Dim flagFuka As Boolean = False
        Dim msg As String = String.Empty

        ' The Try also covers the sheet lookup. A template without a sheet of this name therefore
        ' makes the method return False instead of throwing to Create.
        Try
            ' The enum member's text is resolved to an index with SheetNo2, and that index is
            ' assigned to SheetNo. Every Cell call below then works on this sheet, so markers with
            ' the same name on other sheets are not touched by this method.
            Creator.SheetNo = Creator.SheetNo2(Report.重要事項説明用.ToString)

            ' The creation date is written as year年month月day日 without zero padding, so month 3 and
            ' day 5 come out as 3月5日. A value that TryParse, using the current culture, cannot
            ' read leaves the cell blank instead of failing the sheet.
            If DateTime.TryParse(Data.Info.CreateDate, _DT) Then
                ' Year, month and day are Integers joined to the literal 年, 月 and 日 with the &
                ' operator. No padding is added, so month 11 and day 9 come out as 11月9日 after the
                ' year. Only the three parts are used; any time of day in the stored string is
                ' dropped.
                Creator.Cell("**CreateDate").Str = _DT.Year & "年" & _DT.Month & "月" & _DT.Day & "日"
            Else
                ' An empty or unreadable creation date writes an empty string, so the cell is
                ' overwritten with nothing rather than keeping its template text.
                Creator.Cell("**CreateDate").Str = ""
            End If

            ' The name and location are written exactly as stored, with no trimming or length
            ' check. Whether long text fits depends entirely on the template cell.
            Creator.Cell("**TatemonoName").Str = Data.Info.TatemonoName
            Creator.Cell("**Location").Str = Data.Info.Location

            ' Codes 1 and 2 tick one box each. Any other value, including 0 for an unset field,
            ' leaves both boxes empty.
            Select Case Data.Info.LocationType
                Case 1
                    Creator.Cell("**LocationType1").Str = "■"
                    Creator.Cell("**LocationType2").Str = "□"
                Case 2
                    Creator.Cell("**LocationType1").Str = "□"
                    Creator.Cell("**LocationType2").Str = "■"
                Case Else
                    Creator.Cell("**LocationType1").Str = "□"
                    Creator.Cell("**LocationType2").Str = "□"
            End Select

            ' Mansion name and room number are written unconditionally, whatever LocationType
            ' holds.
            Creator.Cell("**MansionName").Str = Data.Info.MansionName
            Creator.Cell("**RoomNo").Str = Data.Info.RoomNo

            ' Codes 1 to 3 each tick one of three boxes. Any other value clears all three, so a
            ' record without a construction type shows an empty group instead of the template's
            ' placeholder text.
            Select Case Data.Info.ConstructionType
                Case 1
                    Creator.Cell("**ConstructionType1").Str = "■"
                    Creator.Cell("**ConstructionType2").Str = "□"
                    Creator.Cell("**ConstructionType3").Str = "□"
                Case 2
                    Creator.Cell("**ConstructionType1").Str = "□"
                    Creator.Cell("**ConstructionType2").Str = "■"
                    Creator.Cell("**ConstructionType3").Str = "□"
                Case 3
                    Creator.Cell("**ConstructionType1").Str = "□"
                    Creator.Cell("**ConstructionType2").Str = "□"
                    Creator.Cell("**ConstructionType3").Str = "■"
                Case Else
                    Creator.Cell("**ConstructionType1").Str = "□"
                    Creator.Cell("**ConstructionType2").Str = "□"
                    Creator.Cell("**ConstructionType3").Str = "□"
            End Select

            ' The floor counts and the floor space are assigned to Str as stored. Any conversion
            ' to text happens in that assignment, and no unit or rounding is applied here.
            Creator.Cell("**GroundFloor").Str = Data.Info.GroundFloor
            Creator.Cell("**BasementFloor").Str = Data.Info.BasementFloor
            Creator.Cell("**FloorSpace").Str = Data.Info.FloorSpace

            ' ToLongDateString follows the current culture. The inspection date therefore appears
            ' in 年月日 form only under a Japanese culture, while the creation date above is built by
            ' hand in that form on any culture.
            If DateTime.TryParse(Data.Info.InspectionDate, _DT) Then
                Creator.Cell("**InspectionDate").Str = _DT.ToLongDateString
            Else
                Creator.Cell("**InspectionDate").Str = String.Empty
            End If

            ' Codes 3 and 4 tick box 2 as well as their own box, so building types 3 and 4 always
            ' show box 2 ticked. Only code 1 ticks box 1.
            Select Case Data.Info.BuildingType
                Case 1
                    Creator.Cell("**BuildingType1").Str = "■"
                    Creator.Cell("**BuildingType2").Str = "□"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "□"
                Case 2
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "■"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "□"
                Case 3
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "■"
                    Creator.Cell("**BuildingType3").Str = "■"
                    Creator.Cell("**BuildingType4").Str = "□"
                Case 4
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "■"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "■"
                Case Else
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "□"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "□"
            End Select

            ' Result code 1 ticks box 1 and sets flagFuka. Codes 2 and 3 tick their own box
            ' without affecting the judgment. Any other value, including 4, which the detail
            ' sheets accept, leaves all three boxes empty and draws a double line at the "_DL"
            ' marker of the row. The second argument is 60 for B01 to B12 and 39 for B13 to B19;
            ' keep the value of the item when copying one of these blocks.
            Select Case Data.B01.Result
                Case 1
                    Creator.Cell("**ResultB01_1").Str = "■"
                    Creator.Cell("**ResultB01_2").Str = "□"
                    Creator.Cell("**ResultB01_3").Str = "□"
                    ' flagFuka is only ever set to True in this method, never reset to False. The
                    ' judgment is therefore an OR over all items. For example, with B01 = 2 and
                    ' B05 = 1, the B05 block alone decides that Judgment_1 is ticked, whatever
                    ' order the blocks run in.
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB01_1").Str = "□"
                    Creator.Cell("**ResultB01_2").Str = "■"
                    Creator.Cell("**ResultB01_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB01_1").Str = "□"
                    Creator.Cell("**ResultB01_2").Str = "□"
                    Creator.Cell("**ResultB01_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB01_1").Str = "□"
                    Creator.Cell("**ResultB01_2").Str = "□"
                    Creator.Cell("**ResultB01_3").Str = "□"
                    ' Only Case Else makes this call, so codes 1 to 3 leave the row's line style
                    ' as this method found it. The marker name carries the item number, just as
                    ' the three box markers do.
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB01_DL", 60)
            End Select

            ' B02 to B09 repeat the B01 block with only the item number changed in the markers and
            ' in the Data section. If a marker number does not match its section, one item's
            ' result is written into another item's row.
            Select Case Data.B02.Result
                Case 1
                    Creator.Cell("**ResultB02_1").Str = "■"
                    Creator.Cell("**ResultB02_2").Str = "□"
                    Creator.Cell("**ResultB02_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB02_1").Str = "□"
                    Creator.Cell("**ResultB02_2").Str = "■"
                    Creator.Cell("**ResultB02_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB02_1").Str = "□"
                    Creator.Cell("**ResultB02_2").Str = "□"
                    Creator.Cell("**ResultB02_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB02_1").Str = "□"
                    Creator.Cell("**ResultB02_2").Str = "□"
                    Creator.Cell("**ResultB02_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB02_DL", 60)
            End Select

            Select Case Data.B03.Result
                Case 1
                    Creator.Cell("**ResultB03_1").Str = "■"
                    Creator.Cell("**ResultB03_2").Str = "□"
                    Creator.Cell("**ResultB03_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB03_1").Str = "□"
                    Creator.Cell("**ResultB03_2").Str = "■"
                    Creator.Cell("**ResultB03_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB03_1").Str = "□"
                    Creator.Cell("**ResultB03_2").Str = "□"
                    Creator.Cell("**ResultB03_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB03_1").Str = "□"
                    Creator.Cell("**ResultB03_2").Str = "□"
                    Creator.Cell("**ResultB03_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB03_DL", 60)
            End Select

            ' Example: B04.Result = 3 ticks **ResultB04_3 only and clears _1 and _2. It leaves
            ' flagFuka unchanged and draws no double line.
            Select Case Data.B04.Result
                Case 1
                    Creator.Cell("**ResultB04_1").Str = "■"
                    Creator.Cell("**ResultB04_2").Str = "□"
                    Creator.Cell("**ResultB04_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB04_1").Str = "□"
                    Creator.Cell("**ResultB04_2").Str = "■"
                    Creator.Cell("**ResultB04_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB04_1").Str = "□"
                    Creator.Cell("**ResultB04_2").Str = "□"
                    Creator.Cell("**ResultB04_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB04_1").Str = "□"
                    Creator.Cell("**ResultB04_2").Str = "□"
                    Creator.Cell("**ResultB04_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB04_DL", 60)
            End Select

            ' Example: B05.Result = 0, as for an item never entered, clears all three boxes and
            ' draws the double line at **ResultB05_DL. flagFuka stays as it was.
            Select Case Data.B05.Result
                Case 1
                    Creator.Cell("**ResultB05_1").Str = "■"
                    Creator.Cell("**ResultB05_2").Str = "□"
                    Creator.Cell("**ResultB05_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB05_1").Str = "□"
                    Creator.Cell("**ResultB05_2").Str = "■"
                    Creator.Cell("**ResultB05_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB05_1").Str = "□"
                    Creator.Cell("**ResultB05_2").Str = "□"
                    Creator.Cell("**ResultB05_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB05_1").Str = "□"
                    Creator.Cell("**ResultB05_2").Str = "□"
                    Creator.Cell("**ResultB05_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB05_DL", 60)
            End Select

            ' Example: B06.Result = 4 takes the Case Else path here and gets the double line,
            ' while 第9面 ticks **B06_Result4 for the same stored value.
            Select Case Data.B06.Result
                Case 1
                    Creator.Cell("**ResultB06_1").Str = "■"
                    Creator.Cell("**ResultB06_2").Str = "□"
                    Creator.Cell("**ResultB06_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB06_1").Str = "□"
                    Creator.Cell("**ResultB06_2").Str = "■"
                    Creator.Cell("**ResultB06_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB06_1").Str = "□"
                    Creator.Cell("**ResultB06_2").Str = "□"
                    Creator.Cell("**ResultB06_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB06_1").Str = "□"
                    Creator.Cell("**ResultB06_2").Str = "□"
                    Creator.Cell("**ResultB06_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB06_DL", 60)
            End Select

            ' Example: B07.Result = 1 ticks box 1 and sets flagFuka. That is enough on its own to
            ' tick Judgment_1 at the end, whatever the other items hold.
            Select Case Data.B07.Result
                Case 1
                    Creator.Cell("**ResultB07_1").Str = "■"
                    Creator.Cell("**ResultB07_2").Str = "□"
                    Creator.Cell("**ResultB07_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB07_1").Str = "□"
                    Creator.Cell("**ResultB07_2").Str = "■"
                    Creator.Cell("**ResultB07_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB07_1").Str = "□"
                    Creator.Cell("**ResultB07_2").Str = "□"
                    Creator.Cell("**ResultB07_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB07_1").Str = "□"
                    Creator.Cell("**ResultB07_2").Str = "□"
                    Creator.Cell("**ResultB07_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB07_DL", 60)
            End Select

            ' Example: B08.Result = 2 writes □, ■ and □ across the three boxes and does not touch
            ' flagFuka.
            Select Case Data.B08.Result
                Case 1
                    Creator.Cell("**ResultB08_1").Str = "■"
                    Creator.Cell("**ResultB08_2").Str = "□"
                    Creator.Cell("**ResultB08_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB08_1").Str = "□"
                    Creator.Cell("**ResultB08_2").Str = "■"
                    Creator.Cell("**ResultB08_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB08_1").Str = "□"
                    Creator.Cell("**ResultB08_2").Str = "□"
                    Creator.Cell("**ResultB08_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB08_1").Str = "□"
                    Creator.Cell("**ResultB08_2").Str = "□"
                    Creator.Cell("**ResultB08_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB08_DL", 60)
            End Select

            ' B09 is the last item in the plain pattern before B10, which is split over two
            ' sub-check rows. The plain pattern resumes at B11.
            Select Case Data.B09.Result
                Case 1
                    Creator.Cell("**ResultB09_1").Str = "■"
                    Creator.Cell("**ResultB09_2").Str = "□"
                    Creator.Cell("**ResultB09_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB09_1").Str = "□"
                    Creator.Cell("**ResultB09_2").Str = "■"
                    Creator.Cell("**ResultB09_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB09_1").Str = "□"
                    Creator.Cell("**ResultB09_2").Str = "□"
                    Creator.Cell("**ResultB09_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB09_1").Str = "□"
                    Creator.Cell("**ResultB09_2").Str = "□"
                    Creator.Cell("**ResultB09_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB09_DL", 60)
            End Select

            ' B10 takes part in the judgment through its two sub-checks, where Check2 or Check3
            ' equal to 1 sets flagFuka, and through B10.Result below, where code 1 sets it.
            Select Case Data.B10.Check2
                ' Check2 has only two boxes on this sheet. Code 1 ticks the first and sets
                ' flagFuka, code 2 ticks the second, and any other value clears both without
                ' drawing a line.
                Case 1
                    Creator.Cell("**ResultB10_Check2_1").Str = "■"
                    Creator.Cell("**ResultB10_Check2_2").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB10_Check2_1").Str = "□"
                    Creator.Cell("**ResultB10_Check2_2").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_Check2_1").Str = "□"
                    Creator.Cell("**ResultB10_Check2_2").Str = "□"
            End Select

            ' Check3 mirrors Check2 on its own row. With Check2 = 2, Check3 = 1 and Result = 2,
            ' flagFuka is set by Check3 alone.
            Select Case Data.B10.Check3
                Case 1
                    Creator.Cell("**ResultB10_Check3_1").Str = "■"
                    Creator.Cell("**ResultB10_Check3_2").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB10_Check3_1").Str = "□"
                    Creator.Cell("**ResultB10_Check3_2").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_Check3_1").Str = "□"
                    Creator.Cell("**ResultB10_Check3_2").Str = "□"
            End Select

            ' The third box of both B10 sub-checks follows B10.Result. Code 3 ticks both, and
            ' codes 1 and 2 clear both; code 1 also sets flagFuka, as on 第2面. Any other value
            ' clears both and draws the double line on both sub-check rows.
            Select Case Data.B10.Result
                ' Codes 1 and 2 share this branch, and the If inside tells them apart, so only
                ' code 1 sets flagFuka. Neither code ticks anything on these two third boxes.
                Case 1, 2
                    Creator.Cell("**ResultB10_Check2_3").Str = "□"
                    Creator.Cell("**ResultB10_Check3_3").Str = "□"
                    If Data.B10.Result = 1 Then flagFuka = True
                Case 3
                    ' Code 3 ticks the third box on both sub-check rows at once. The first two
                    ' boxes of each row were set from Check2 and Check3 above, so with Check2 = 1
                    ' and Result = 3 the Check2 row shows boxes 1 and 3 ticked.
                    Creator.Cell("**ResultB10_Check2_3").Str = "■"
                    Creator.Cell("**ResultB10_Check3_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_Check2_3").Str = "□"
                    Creator.Cell("**ResultB10_Check3_3").Str = "□"
                    ' Each sub-check row has its own _DL marker, so both rows get the double line.
                    ' This method writes no **ResultB10_1 to _3 markers, unlike 第2面.
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB10_Check2_DL", 60)
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB10_Check3_DL", 60)
            End Select

            ' B11 and B12 return to the single-row pattern and still pass 60, as B01 to B09 do.
            Select Case Data.B11.Result
                Case 1
                    Creator.Cell("**ResultB11_1").Str = "■"
                    Creator.Cell("**ResultB11_2").Str = "□"
                    Creator.Cell("**ResultB11_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB11_1").Str = "□"
                    Creator.Cell("**ResultB11_2").Str = "■"
                    Creator.Cell("**ResultB11_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB11_1").Str = "□"
                    Creator.Cell("**ResultB11_2").Str = "□"
                    Creator.Cell("**ResultB11_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB11_1").Str = "□"
                    Creator.Cell("**ResultB11_2").Str = "□"
                    Creator.Cell("**ResultB11_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB11_DL", 60)
            End Select

            ' Example: B12.Result = 3 ticks box 3. Like every code 3 here, it neither sets
            ' flagFuka nor draws a line.
            Select Case Data.B12.Result
                Case 1
                    Creator.Cell("**ResultB12_1").Str = "■"
                    Creator.Cell("**ResultB12_2").Str = "□"
                    Creator.Cell("**ResultB12_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB12_1").Str = "□"
                    Creator.Cell("**ResultB12_2").Str = "■"
                    Creator.Cell("**ResultB12_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB12_1").Str = "□"
                    Creator.Cell("**ResultB12_2").Str = "□"
                    Creator.Cell("**ResultB12_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB12_1").Str = "□"
                    Creator.Cell("**ResultB12_2").Str = "□"
                    Creator.Cell("**ResultB12_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB12_DL", 60)
            End Select

            ' Example: B13.Result = 2 ticks **ResultB13_2 and leaves flagFuka untouched. Only the
            ' number passed for the double line differs from the earlier items.
            Select Case Data.B13.Result
                Case 1
                    Creator.Cell("**ResultB13_1").Str = "■"
                    Creator.Cell("**ResultB13_2").Str = "□"
                    Creator.Cell("**ResultB13_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB13_1").Str = "□"
                    Creator.Cell("**ResultB13_2").Str = "■"
                    Creator.Cell("**ResultB13_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB13_1").Str = "□"
                    Creator.Cell("**ResultB13_2").Str = "□"
                    Creator.Cell("**ResultB13_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB13_1").Str = "□"
                    Creator.Cell("**ResultB13_2").Str = "□"
                    Creator.Cell("**ResultB13_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB13_DL", 39)
            End Select

            ' Example: B14.Result = 4 clears the three boxes and draws the line at **ResultB14_DL,
            ' passing 39.
            Select Case Data.B14.Result
                Case 1
                    Creator.Cell("**ResultB14_1").Str = "■"
                    Creator.Cell("**ResultB14_2").Str = "□"
                    Creator.Cell("**ResultB14_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB14_1").Str = "□"
                    Creator.Cell("**ResultB14_2").Str = "■"
                    Creator.Cell("**ResultB14_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB14_1").Str = "□"
                    Creator.Cell("**ResultB14_2").Str = "□"
                    Creator.Cell("**ResultB14_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB14_1").Str = "□"
                    Creator.Cell("**ResultB14_2").Str = "□"
                    Creator.Cell("**ResultB14_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB14_DL", 39)
            End Select

            Select Case Data.B15.Result
                Case 1
                    Creator.Cell("**ResultB15_1").Str = "■"
                    Creator.Cell("**ResultB15_2").Str = "□"
                    Creator.Cell("**ResultB15_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB15_1").Str = "□"
                    Creator.Cell("**ResultB15_2").Str = "■"
                    Creator.Cell("**ResultB15_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB15_1").Str = "□"
                    Creator.Cell("**ResultB15_2").Str = "□"
                    Creator.Cell("**ResultB15_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB15_1").Str = "□"
                    Creator.Cell("**ResultB15_2").Str = "□"
                    Creator.Cell("**ResultB15_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB15_DL", 39)
            End Select

            Select Case Data.B16.Result
                Case 1
                    Creator.Cell("**ResultB16_1").Str = "■"
                    Creator.Cell("**ResultB16_2").Str = "□"
                    Creator.Cell("**ResultB16_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB16_1").Str = "□"
                    Creator.Cell("**ResultB16_2").Str = "■"
                    Creator.Cell("**ResultB16_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB16_1").Str = "□"
                    Creator.Cell("**ResultB16_2").Str = "□"
                    Creator.Cell("**ResultB16_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB16_1").Str = "□"
                    Creator.Cell("**ResultB16_2").Str = "□"
                    Creator.Cell("**ResultB16_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB16_DL", 39)
            End Select

            Select Case Data.B17.Result
                Case 1
                    Creator.Cell("**ResultB17_1").Str = "■"
                    Creator.Cell("**ResultB17_2").Str = "□"
                    Creator.Cell("**ResultB17_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB17_1").Str = "□"
                    Creator.Cell("**ResultB17_2").Str = "■"
                    Creator.Cell("**ResultB17_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB17_1").Str = "□"
                    Creator.Cell("**ResultB17_2").Str = "□"
                    Creator.Cell("**ResultB17_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB17_1").Str = "□"
                    Creator.Cell("**ResultB17_2").Str = "□"
                    Creator.Cell("**ResultB17_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB17_DL", 39)
            End Select

            Select Case Data.B18.Result
                Case 1
                    Creator.Cell("**ResultB18_1").Str = "■"
                    Creator.Cell("**ResultB18_2").Str = "□"
                    Creator.Cell("**ResultB18_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB18_1").Str = "□"
                    Creator.Cell("**ResultB18_2").Str = "■"
                    Creator.Cell("**ResultB18_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB18_1").Str = "□"
                    Creator.Cell("**ResultB18_2").Str = "□"
                    Creator.Cell("**ResultB18_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB18_1").Str = "□"
                    Creator.Cell("**ResultB18_2").Str = "□"
                    Creator.Cell("**ResultB18_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB18_DL", 39)
            End Select

            ' B19 is the last item that can set flagFuka on this sheet. B20 to B23 are never read
            ' here, so they cannot affect this judgment.
            Select Case Data.B19.Result
                Case 1
                    Creator.Cell("**ResultB19_1").Str = "■"
                    Creator.Cell("**ResultB19_2").Str = "□"
                    Creator.Cell("**ResultB19_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB19_1").Str = "□"
                    Creator.Cell("**ResultB19_2").Str = "■"
                    Creator.Cell("**ResultB19_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB19_1").Str = "□"
                    Creator.Cell("**ResultB19_2").Str = "□"
                    Creator.Cell("**ResultB19_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB19_1").Str = "□"
                    Creator.Cell("**ResultB19_2").Str = "□"
                    Creator.Cell("**ResultB19_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB19_DL", 39)
            End Select

            '総合判定　大項目の1から19の中で一つでも補修工事が必要なら判定を不適にする
            If Not flagFuka Then
                ' The pass box is ticked whenever no item was judged 1. Items left blank, struck
                ' through or coded 4 do not prevent a pass. Judgment_1 is ticked as soon as any
                ' single item set flagFuka.
                Creator.Cell("**Judgment_1").Str = "□"
                Creator.Cell("**Judgment_2").Str = "■"
            ElseIf flagFuka = True Then
                ' At least one item or B10 sub-check was coded 1, so box 1 is ticked and box 2
                ' cleared. The result is the same whether one item or many were judged 1.
                Creator.Cell("**Judgment_1").Str = "■"
                Creator.Cell("**Judgment_2").Str = "□"
            Else
                Creator.Cell("**Judgment_1").Str = "□"
                Creator.Cell("**Judgment_2").Str = "□"
            End If

            ' The engineer and office details are written as stored after the judgment. If any of
            ' these writes throws, the judgment cells already written stay in the sheet, and only
            ' Response reveals the failure.
            Creator.Cell("**EngineerName").Str = Data.Info.EngineerName
            Creator.Cell("**LectureInstitution").Str = Data.Info.LectureInstitution
            Creator.Cell("**CertificateNo").Str = Data.Info.CertificateNo

            ' Codes 1 to 3 tick one box each, and any other value leaves all three empty. The same
            ' pattern applies to the registration type below with two boxes.
            Select Case Data.Info.EngineerType
                Case 1
                    Creator.Cell("**EngineerType_1").Str = "■"
                    Creator.Cell("**EngineerType_2").Str = "□"
                    Creator.Cell("**EngineerType_3").Str = "□"
                Case 2
                    Creator.Cell("**EngineerType_1").Str = "□"
                    Creator.Cell("**EngineerType_2").Str = "■"
                    Creator.Cell("**EngineerType_3").Str = "□"
                Case 3
                    Creator.Cell("**EngineerType_1").Str = "□"
                    Creator.Cell("**EngineerType_2").Str = "□"
                    Creator.Cell("**EngineerType_3").Str = "■"
                Case Else
                    Creator.Cell("**EngineerType_1").Str = "□"
                    Creator.Cell("**EngineerType_2").Str = "□"
                    Creator.Cell("**EngineerType_3").Str = "□"
            End Select

            Creator.Cell("**EngineerRegistName").Str = Data.Info.EngineerRegistName

            Select Case Data.Info.EngineerRegistType
                Case 1
                    Creator.Cell("**EngineerRegistType_1").Str = "■"
                    Creator.Cell("**EngineerRegistType_2").Str = "□"
                Case 2
                    Creator.Cell("**EngineerRegistType_1").Str = "□"
                    Creator.Cell("**EngineerRegistType_2").Str = "■"
                Case Else
                    Creator.Cell("**EngineerRegistType_1").Str = "□"
                    Creator.Cell("**EngineerRegistType_2").Str = "□"
            End Select

            ' These registration and office fields are the last writes of the method. Getting past
            ' all of them is what lets Response become True.
            Creator.Cell("**EngineerRegistNo").Str = Data.Info.EngineerRegistNo
            Creator.Cell("**OfficeName").Str = Data.Info.OfficeName
            Creator.Cell("**OfficeRegistName").Str = Data.Info.OfficeRegistName
            Creator.Cell("**OfficeRegistNo").Str = Data.Info.OfficeRegistNo

            ' This line is reached only after every cell write succeeded. Any exception, for
            ' example from a section that is Nothing, skips to the Catch. The cells already
            ' written stay as they are, and the exception is discarded apart from the False
            ' result.
            Response = True
        Catch ex As Exception
            Response = False
        End Try

        ' False is returned both for a missing sheet and for a failed write, and the two cases
        ' cannot be told apart here.
        Return Response

    End Function

    ''' <summary>
    ''' run: 第1面
    ''' </summary>
    ''' <returns>boolean</returns>
    Public Function 第1面() As Boolean

        ' Fills the inspection header with both dates in the culture's long date form. The times,
        ' weather and names are written exactly as stored, without validation.
        Dim Response As Boolean = False

        ' The sheet lookup is inside the Try, so a missing 第1面 sheet is reported only through the
        ' False result.
        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第1面.ToString)

            ' One DateTime variable serves both conversions, and TryParse overwrites it on each
            ' call.
            Dim _datetime As DateTime

            ' TryParse uses the current culture, so the same stored string can parse on one
            ' machine and fall into the empty branch on another.
            If DateTime.TryParse(Data.Info.CreateDate, _datetime) Then
                ' Here the creation date uses ToLongDateString, while 重要事項説明用 and 第2面 build the
                ' 年月日 string by hand. Under a non-Japanese culture the sheets show different date
                ' formats.
                Creator.Cell("**CreateDate").Str = _datetime.ToLongDateString
            Else
                Creator.Cell("**CreateDate").Str = String.Empty
            End If

            ' The inspection date uses the same culture long form as the creation date on this
            ' sheet.
            If DateTime.TryParse(Data.Info.InspectionDate, _datetime) Then
                Creator.Cell("**InspectionDate").Str = _datetime.ToLongDateString
            Else
                Creator.Cell("**InspectionDate").Str = String.Empty
            End If

            ' Start and end times go into four separate hour and minute cells, written as stored.
            ' No zero padding is added, and nothing checks that the end comes after the start.
            Creator.Cell("**HourFrom").Str = Data.Info.HourFrom
            Creator.Cell("**MinuteFrom").Str = Data.Info.MinuteFrom
            Creator.Cell("**HourTo").Str = Data.Info.HourTo
            Creator.Cell("**MinuteTo").Str = Data.Info.MinuteTo
            Creator.Cell("**Weather").Str = Data.Info.Weather
            Creator.Cell("**TatemonoName").Str = Data.Info.TatemonoName

            Creator.Cell("**TyousaIrainushi").Str = Data.Info.TyousaIrainushi
            Creator.Cell("**TyousaTachiaisya").Str = Data.Info.TyousaTachiaisya

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第2面 調査対象建築物」
    ''' </summary>
    Public Function 第2面() As Boolean

        ' This repeats the whole summary block of 重要事項説明用 and adds the B20 result and the list of
        ' seismic documents. A change to the shared part has to be made in both methods. B10 is
        ' handled differently in the two.
        Dim Response As Boolean = False

        ' _DT and flagFuka play the same roles as in 重要事項説明用. flagFuka is a local of each method,
        ' so the two sheets compute their judgments separately from the same data.
        Dim _DT As DateTime

        Dim flagFuka As Boolean = False
        Dim msg As String = String.Empty

        Try
            ' Without this selection the cell writes below would go to whichever sheet the
            ' previously called method left selected.
            Creator.SheetNo = Creator.SheetNo2(Report.第2面.ToString)

            If DateTime.TryParse(Data.Info.CreateDate, _DT) Then
                Creator.Cell("**CreateDate").Str = _DT.Year & "年" & _DT.Month & "月" & _DT.Day & "日"
            Else
                Creator.Cell("**CreateDate").Str = ""
            End If

            Creator.Cell("**TatemonoName").Str = Data.Info.TatemonoName
            Creator.Cell("**Location").Str = Data.Info.Location

            ' Case 1 writes box 2 before box 1. The order does not matter, because each cell is
            ' written exactly once in every branch.
            Select Case Data.Info.LocationType
                Case 1
                    Creator.Cell("**LocationType2").Str = "□"
                    Creator.Cell("**LocationType1").Str = "■"

                Case 2
                    Creator.Cell("**LocationType1").Str = "□"
                    Creator.Cell("**LocationType2").Str = "■"
                Case Else
                    Creator.Cell("**LocationType1").Str = "□"
                    Creator.Cell("**LocationType2").Str = "□"
            End Select

            Creator.Cell("**MansionName").Str = Data.Info.MansionName
            Creator.Cell("**RoomNo").Str = Data.Info.RoomNo

            Select Case Data.Info.ConstructionType
                Case 1
                    Creator.Cell("**ConstructionType1").Str = "■"
                    Creator.Cell("**ConstructionType2").Str = "□"
                    Creator.Cell("**ConstructionType3").Str = "□"
                Case 2
                    Creator.Cell("**ConstructionType1").Str = "□"
                    Creator.Cell("**ConstructionType2").Str = "■"
                    Creator.Cell("**ConstructionType3").Str = "□"
                Case 3
                    Creator.Cell("**ConstructionType1").Str = "□"
                    Creator.Cell("**ConstructionType2").Str = "□"
                    Creator.Cell("**ConstructionType3").Str = "■"
                Case Else
                    Creator.Cell("**ConstructionType1").Str = "□"
                    Creator.Cell("**ConstructionType2").Str = "□"
                    Creator.Cell("**ConstructionType3").Str = "□"
            End Select

            Creator.Cell("**GroundFloor").Str = Data.Info.GroundFloor
            Creator.Cell("**BasementFloor").Str = Data.Info.BasementFloor
            Creator.Cell("**FloorSpace").Str = Data.Info.FloorSpace

            ' The inspection date is written in the culture's long form, as on 重要事項説明用, so both
            ' summary sheets show it the same way.
            If DateTime.TryParse(Data.Info.InspectionDate, _DT) Then
                Creator.Cell("**InspectionDate").Str = _DT.ToLongDateString
            Else
                Creator.Cell("**InspectionDate").Str = String.Empty
            End If

            ' Same mapping as on 重要事項説明用: codes 3 and 4 tick box 2 as well as their own box.
            Select Case Data.Info.BuildingType
                Case 1
                    Creator.Cell("**BuildingType1").Str = "■"
                    Creator.Cell("**BuildingType2").Str = "□"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "□"
                Case 2
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "■"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "□"
                Case 3
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "■"
                    Creator.Cell("**BuildingType3").Str = "■"
                    Creator.Cell("**BuildingType4").Str = "□"
                Case 4
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "■"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "■"
                Case Else
                    Creator.Cell("**BuildingType1").Str = "□"
                    Creator.Cell("**BuildingType2").Str = "□"
                    Creator.Cell("**BuildingType3").Str = "□"
                    Creator.Cell("**BuildingType4").Str = "□"
            End Select

            ' The B01 to B09 blocks here match those in 重要事項説明用 line for line, including the 60
            ' passed for the double line. A change to one set has to be made to the other too.
            Select Case Data.B01.Result
                Case 1
                    Creator.Cell("**ResultB01_1").Str = "■"
                    Creator.Cell("**ResultB01_2").Str = "□"
                    Creator.Cell("**ResultB01_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB01_1").Str = "□"
                    Creator.Cell("**ResultB01_2").Str = "■"
                    Creator.Cell("**ResultB01_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB01_1").Str = "□"
                    Creator.Cell("**ResultB01_2").Str = "□"
                    Creator.Cell("**ResultB01_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB01_1").Str = "□"
                    Creator.Cell("**ResultB01_2").Str = "□"
                    Creator.Cell("**ResultB01_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB01_DL", 60)
            End Select

            Select Case Data.B02.Result
                Case 1
                    Creator.Cell("**ResultB02_1").Str = "■"
                    Creator.Cell("**ResultB02_2").Str = "□"
                    Creator.Cell("**ResultB02_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB02_1").Str = "□"
                    Creator.Cell("**ResultB02_2").Str = "■"
                    Creator.Cell("**ResultB02_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB02_1").Str = "□"
                    Creator.Cell("**ResultB02_2").Str = "□"
                    Creator.Cell("**ResultB02_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB02_1").Str = "□"
                    Creator.Cell("**ResultB02_2").Str = "□"
                    Creator.Cell("**ResultB02_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB02_DL", 60)
            End Select

            Select Case Data.B03.Result
                Case 1
                    Creator.Cell("**ResultB03_1").Str = "■"
                    Creator.Cell("**ResultB03_2").Str = "□"
                    Creator.Cell("**ResultB03_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB03_1").Str = "□"
                    Creator.Cell("**ResultB03_2").Str = "■"
                    Creator.Cell("**ResultB03_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB03_1").Str = "□"
                    Creator.Cell("**ResultB03_2").Str = "□"
                    Creator.Cell("**ResultB03_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB03_1").Str = "□"
                    Creator.Cell("**ResultB03_2").Str = "□"
                    Creator.Cell("**ResultB03_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB03_DL", 60)
            End Select

            Select Case Data.B04.Result
                Case 1
                    Creator.Cell("**ResultB04_1").Str = "■"
                    Creator.Cell("**ResultB04_2").Str = "□"
                    Creator.Cell("**ResultB04_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB04_1").Str = "□"
                    Creator.Cell("**ResultB04_2").Str = "■"
                    Creator.Cell("**ResultB04_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB04_1").Str = "□"
                    Creator.Cell("**ResultB04_2").Str = "□"
                    Creator.Cell("**ResultB04_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB04_1").Str = "□"
                    Creator.Cell("**ResultB04_2").Str = "□"
                    Creator.Cell("**ResultB04_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB04_DL", 60)
            End Select

            Select Case Data.B05.Result
                Case 1
                    Creator.Cell("**ResultB05_1").Str = "■"
                    Creator.Cell("**ResultB05_2").Str = "□"
                    Creator.Cell("**ResultB05_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB05_1").Str = "□"
                    Creator.Cell("**ResultB05_2").Str = "■"
                    Creator.Cell("**ResultB05_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB05_1").Str = "□"
                    Creator.Cell("**ResultB05_2").Str = "□"
                    Creator.Cell("**ResultB05_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB05_1").Str = "□"
                    Creator.Cell("**ResultB05_2").Str = "□"
                    Creator.Cell("**ResultB05_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB05_DL", 60)
            End Select

            Select Case Data.B06.Result
                Case 1
                    Creator.Cell("**ResultB06_1").Str = "■"
                    Creator.Cell("**ResultB06_2").Str = "□"
                    Creator.Cell("**ResultB06_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB06_1").Str = "□"
                    Creator.Cell("**ResultB06_2").Str = "■"
                    Creator.Cell("**ResultB06_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB06_1").Str = "□"
                    Creator.Cell("**ResultB06_2").Str = "□"
                    Creator.Cell("**ResultB06_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB06_1").Str = "□"
                    Creator.Cell("**ResultB06_2").Str = "□"
                    Creator.Cell("**ResultB06_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB06_DL", 60)
            End Select

            Select Case Data.B07.Result
                Case 1
                    Creator.Cell("**ResultB07_1").Str = "■"
                    Creator.Cell("**ResultB07_2").Str = "□"
                    Creator.Cell("**ResultB07_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB07_1").Str = "□"
                    Creator.Cell("**ResultB07_2").Str = "■"
                    Creator.Cell("**ResultB07_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB07_1").Str = "□"
                    Creator.Cell("**ResultB07_2").Str = "□"
                    Creator.Cell("**ResultB07_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB07_1").Str = "□"
                    Creator.Cell("**ResultB07_2").Str = "□"
                    Creator.Cell("**ResultB07_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB07_DL", 60)
            End Select

            Select Case Data.B08.Result
                Case 1
                    Creator.Cell("**ResultB08_1").Str = "■"
                    Creator.Cell("**ResultB08_2").Str = "□"
                    Creator.Cell("**ResultB08_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB08_1").Str = "□"
                    Creator.Cell("**ResultB08_2").Str = "■"
                    Creator.Cell("**ResultB08_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB08_1").Str = "□"
                    Creator.Cell("**ResultB08_2").Str = "□"
                    Creator.Cell("**ResultB08_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB08_1").Str = "□"
                    Creator.Cell("**ResultB08_2").Str = "□"
                    Creator.Cell("**ResultB08_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB08_DL", 60)
            End Select

            Select Case Data.B09.Result
                Case 1
                    Creator.Cell("**ResultB09_1").Str = "■"
                    Creator.Cell("**ResultB09_2").Str = "□"
                    Creator.Cell("**ResultB09_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB09_1").Str = "□"
                    Creator.Cell("**ResultB09_2").Str = "■"
                    Creator.Cell("**ResultB09_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB09_1").Str = "□"
                    Creator.Cell("**ResultB09_2").Str = "□"
                    Creator.Cell("**ResultB09_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB09_1").Str = "□"
                    Creator.Cell("**ResultB09_2").Str = "□"
                    Creator.Cell("**ResultB09_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB09_DL", 60)
            End Select

            ' On this sheet B10.Result has its own three boxes, and code 1 sets flagFuka, as on
            ' 重要事項説明用. Codes outside 1 to 3 draw the double lines on both sub-check rows here.
            Select Case Data.B10.Result
                Case 1
                    Creator.Cell("**ResultB10_1").Str = "■"
                    Creator.Cell("**ResultB10_2").Str = "□"
                    Creator.Cell("**ResultB10_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB10_1").Str = "□"
                    Creator.Cell("**ResultB10_2").Str = "■"
                    Creator.Cell("**ResultB10_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB10_1").Str = "□"
                    Creator.Cell("**ResultB10_2").Str = "□"
                    Creator.Cell("**ResultB10_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_1").Str = "□"
                    Creator.Cell("**ResultB10_2").Str = "□"
                    Creator.Cell("**ResultB10_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB10_Check2_DL", 60)
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB10_Check3_DL", 60)
            End Select

            ' Check2 and Check3 below match 重要事項説明用. Each can set flagFuka on its own,
            ' independently of B10.Result.
            Select Case Data.B10.Check2
                Case 1
                    Creator.Cell("**ResultB10_Check2_1").Str = "■"
                    Creator.Cell("**ResultB10_Check2_2").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB10_Check2_1").Str = "□"
                    Creator.Cell("**ResultB10_Check2_2").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_Check2_1").Str = "□"
                    Creator.Cell("**ResultB10_Check2_2").Str = "□"
            End Select

            Select Case Data.B10.Check3
                Case 1
                    Creator.Cell("**ResultB10_Check3_1").Str = "■"
                    Creator.Cell("**ResultB10_Check3_2").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB10_Check3_1").Str = "□"
                    Creator.Cell("**ResultB10_Check3_2").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_Check3_1").Str = "□"
                    Creator.Cell("**ResultB10_Check3_2").Str = "□"
            End Select

            ' This block only sets the third box of each sub-check: code 3 ticks both and
            ' everything else clears both. The double lines for other codes are drawn in the Case
            ' Else above.
            Select Case Data.B10.Result
                Case 3
                    Creator.Cell("**ResultB10_Check2_3").Str = "■"
                    Creator.Cell("**ResultB10_Check3_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB10_Check2_3").Str = "□"
                    Creator.Cell("**ResultB10_Check3_3").Str = "□"
            End Select
            ' From B11 to B19 the blocks match 重要事項説明用 again, with 60 up to B12 and 39 from B13.
            Select Case Data.B11.Result
                Case 1
                    Creator.Cell("**ResultB11_1").Str = "■"
                    Creator.Cell("**ResultB11_2").Str = "□"
                    Creator.Cell("**ResultB11_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB11_1").Str = "□"
                    Creator.Cell("**ResultB11_2").Str = "■"
                    Creator.Cell("**ResultB11_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB11_1").Str = "□"
                    Creator.Cell("**ResultB11_2").Str = "□"
                    Creator.Cell("**ResultB11_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB11_1").Str = "□"
                    Creator.Cell("**ResultB11_2").Str = "□"
                    Creator.Cell("**ResultB11_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB11_DL", 60)
            End Select

            Select Case Data.B12.Result
                Case 1
                    Creator.Cell("**ResultB12_1").Str = "■"
                    Creator.Cell("**ResultB12_2").Str = "□"
                    Creator.Cell("**ResultB12_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB12_1").Str = "□"
                    Creator.Cell("**ResultB12_2").Str = "■"
                    Creator.Cell("**ResultB12_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB12_1").Str = "□"
                    Creator.Cell("**ResultB12_2").Str = "□"
                    Creator.Cell("**ResultB12_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB12_1").Str = "□"
                    Creator.Cell("**ResultB12_2").Str = "□"
                    Creator.Cell("**ResultB12_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB12_DL", 60)
            End Select

            Select Case Data.B13.Result
                Case 1
                    Creator.Cell("**ResultB13_1").Str = "■"
                    Creator.Cell("**ResultB13_2").Str = "□"
                    Creator.Cell("**ResultB13_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB13_1").Str = "□"
                    Creator.Cell("**ResultB13_2").Str = "■"
                    Creator.Cell("**ResultB13_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB13_1").Str = "□"
                    Creator.Cell("**ResultB13_2").Str = "□"
                    Creator.Cell("**ResultB13_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB13_1").Str = "□"
                    Creator.Cell("**ResultB13_2").Str = "□"
                    Creator.Cell("**ResultB13_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB13_DL", 39)
            End Select

            Select Case Data.B14.Result
                Case 1
                    Creator.Cell("**ResultB14_1").Str = "■"
                    Creator.Cell("**ResultB14_2").Str = "□"
                    Creator.Cell("**ResultB14_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB14_1").Str = "□"
                    Creator.Cell("**ResultB14_2").Str = "■"
                    Creator.Cell("**ResultB14_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB14_1").Str = "□"
                    Creator.Cell("**ResultB14_2").Str = "□"
                    Creator.Cell("**ResultB14_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB14_1").Str = "□"
                    Creator.Cell("**ResultB14_2").Str = "□"
                    Creator.Cell("**ResultB14_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB14_DL", 39)
            End Select


            Select Case Data.B15.Result
                Case 1
                    Creator.Cell("**ResultB15_1").Str = "■"
                    Creator.Cell("**ResultB15_2").Str = "□"
                    Creator.Cell("**ResultB15_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB15_1").Str = "□"
                    Creator.Cell("**ResultB15_2").Str = "■"
                    Creator.Cell("**ResultB15_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB15_1").Str = "□"
                    Creator.Cell("**ResultB15_2").Str = "□"
                    Creator.Cell("**ResultB15_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB15_1").Str = "□"
                    Creator.Cell("**ResultB15_2").Str = "□"
                    Creator.Cell("**ResultB15_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB15_DL", 39)
            End Select

            Select Case Data.B16.Result
                Case 1
                    Creator.Cell("**ResultB16_1").Str = "■"
                    Creator.Cell("**ResultB16_2").Str = "□"
                    Creator.Cell("**ResultB16_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB16_1").Str = "□"
                    Creator.Cell("**ResultB16_2").Str = "■"
                    Creator.Cell("**ResultB16_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB16_1").Str = "□"
                    Creator.Cell("**ResultB16_2").Str = "□"
                    Creator.Cell("**ResultB16_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB16_1").Str = "□"
                    Creator.Cell("**ResultB16_2").Str = "□"
                    Creator.Cell("**ResultB16_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB16_DL", 39)
            End Select

            Select Case Data.B17.Result
                Case 1
                    Creator.Cell("**ResultB17_1").Str = "■"
                    Creator.Cell("**ResultB17_2").Str = "□"
                    Creator.Cell("**ResultB17_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB17_1").Str = "□"
                    Creator.Cell("**ResultB17_2").Str = "■"
                    Creator.Cell("**ResultB17_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB17_1").Str = "□"
                    Creator.Cell("**ResultB17_2").Str = "□"
                    Creator.Cell("**ResultB17_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB17_1").Str = "□"
                    Creator.Cell("**ResultB17_2").Str = "□"
                    Creator.Cell("**ResultB17_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB17_DL", 39)
            End Select
            Select Case Data.B18.Result
                Case 1
                    Creator.Cell("**ResultB18_1").Str = "■"
                    Creator.Cell("**ResultB18_2").Str = "□"
                    Creator.Cell("**ResultB18_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB18_1").Str = "□"
                    Creator.Cell("**ResultB18_2").Str = "■"
                    Creator.Cell("**ResultB18_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB18_1").Str = "□"
                    Creator.Cell("**ResultB18_2").Str = "□"
                    Creator.Cell("**ResultB18_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB18_1").Str = "□"
                    Creator.Cell("**ResultB18_2").Str = "□"
                    Creator.Cell("**ResultB18_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB18_DL", 39)
            End Select

            Select Case Data.B19.Result
                Case 1
                    Creator.Cell("**ResultB19_1").Str = "■"
                    Creator.Cell("**ResultB19_2").Str = "□"
                    Creator.Cell("**ResultB19_3").Str = "□"
                    flagFuka = True
                Case 2
                    Creator.Cell("**ResultB19_1").Str = "□"
                    Creator.Cell("**ResultB19_2").Str = "■"
                    Creator.Cell("**ResultB19_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB19_1").Str = "□"
                    Creator.Cell("**ResultB19_2").Str = "□"
                    Creator.Cell("**ResultB19_3").Str = "■"
                Case Else
                    Creator.Cell("**ResultB19_1").Str = "□"
                    Creator.Cell("**ResultB19_2").Str = "□"
                    Creator.Cell("**ResultB19_3").Str = "□"
                    clsExcel.LineStyleDoubleAdd(Creator, "**ResultB19_DL", 39)
            End Select

            '総合判定　大項目の1から19の中で一つでも補修工事が必要なら判定を不適にする
            If Not flagFuka Then
                ' This judgment block is identical to the one on 重要事項説明用. Since B10 code 1 and
                ' sub-check code 1 set flagFuka on both sheets, the two sheets show the same
                ' judgment for the same data as long as their item blocks stay in step.
                Creator.Cell("**Judgment_1").Str = "□"
                Creator.Cell("**Judgment_2").Str = "■"
            ElseIf flagFuka = True Then
                Creator.Cell("**Judgment_1").Str = "■"
                Creator.Cell("**Judgment_2").Str = "□"
            Else
                Creator.Cell("**Judgment_1").Str = "□"
                Creator.Cell("**Judgment_2").Str = "□"
            End If

            Creator.Cell("**EngineerName").Str = Data.Info.EngineerName
            Creator.Cell("**LectureInstitution").Str = Data.Info.LectureInstitution
            Creator.Cell("**CertificateNo").Str = Data.Info.CertificateNo

            Select Case Data.Info.EngineerType
                Case 1
                    Creator.Cell("**EngineerType_1").Str = "■"
                    Creator.Cell("**EngineerType_2").Str = "□"
                    Creator.Cell("**EngineerType_3").Str = "□"
                Case 2
                    Creator.Cell("**EngineerType_1").Str = "□"
                    Creator.Cell("**EngineerType_2").Str = "■"
                    Creator.Cell("**EngineerType_3").Str = "□"
                Case 3
                    Creator.Cell("**EngineerType_1").Str = "□"
                    Creator.Cell("**EngineerType_2").Str = "□"
                    Creator.Cell("**EngineerType_3").Str = "■"
                Case Else
                    Creator.Cell("**EngineerType_1").Str = "□"
                    Creator.Cell("**EngineerType_2").Str = "□"
                    Creator.Cell("**EngineerType_3").Str = "□"
            End Select

            Creator.Cell("**EngineerRegistName").Str = Data.Info.EngineerRegistName

            Select Case Data.Info.EngineerRegistType
                Case 1
                    Creator.Cell("**EngineerRegistType_1").Str = "■"
                    Creator.Cell("**EngineerRegistType_2").Str = "□"
                Case 2
                    Creator.Cell("**EngineerRegistType_1").Str = "□"
                    Creator.Cell("**EngineerRegistType_2").Str = "■"
                Case Else
                    Creator.Cell("**EngineerRegistType_1").Str = "□"
                    Creator.Cell("**EngineerRegistType_2").Str = "□"
            End Select

            Creator.Cell("**EngineerRegistNo").Str = Data.Info.EngineerRegistNo
            Creator.Cell("**OfficeName").Str = Data.Info.OfficeName
            Creator.Cell("**OfficeRegistName").Str = Data.Info.OfficeRegistName
            Creator.Cell("**OfficeRegistNo").Str = Data.Info.OfficeRegistNo

            ' B20 does not take part in flagFuka; it is written after the judgment is already set.
            ' Code 4 clears all three boxes. A value outside 1 to 4 writes none of them, so these
            ' cells keep whatever the template holds.
            Select Case Data.B20.Result
                Case 1
                    Creator.Cell("**ResultB20_1").Str = "■"
                    Creator.Cell("**ResultB20_2").Str = "□"
                    Creator.Cell("**ResultB20_3").Str = "□"
                Case 2
                    Creator.Cell("**ResultB20_1").Str = "□"
                    Creator.Cell("**ResultB20_2").Str = "■"
                    Creator.Cell("**ResultB20_3").Str = "□"
                Case 3
                    Creator.Cell("**ResultB20_1").Str = "□"
                    Creator.Cell("**ResultB20_2").Str = "□"
                    Creator.Cell("**ResultB20_3").Str = "■"
                Case 4
                    Creator.Cell("**ResultB20_1").Str = "□"
                    Creator.Cell("**ResultB20_2").Str = "□"
                    Creator.Cell("**ResultB20_3").Str = "□"
            End Select

            ' msg is reset here before the document list is built.
            msg = String.Empty

            ' The listed documents depend on Check1. Code 1 lists the Check2_* documents and code
            ' 2 lists the Check5_* documents. Any other value writes an empty cell. The separator
            ' " / " goes only between entries, so with Check2_a and Check2_e set the cell reads
            ' 確認済証 / 新築時の建設住宅性能評価書.
            Select Case Data.B20.Check1
                ' Code 1 builds the list from the five Check2_* flags in the fixed order a, i, u,
                ' e, o. The order in which the flags were set makes no difference.
                Case 1
                    ' IIf evaluates both of its branches before choosing one. This matters only
                    ' because the inner IIf reads msg as it stands before this line's append,
                    ' which is what puts the separator in front of every entry except the first.
                    msg &= IIf(Data.B20.Check2_a, IIf(msg = String.Empty, "", " / ") & "確認済証", "")
                    ' Example: with only Check2_i and Check2_u True, the previous line appends
                    ' nothing. This line finds msg empty and adds 検査済証 with no separator, and the
                    ' next line adds " / 確認台帳記載事項照明".
                    msg &= IIf(Data.B20.Check2_i, IIf(msg = String.Empty, "", " / ") & "検査済証", "")
                    msg &= IIf(Data.B20.Check2_u, IIf(msg = String.Empty, "", " / ") & "確認台帳記載事項照明", "")
                    msg &= IIf(Data.B20.Check2_e, IIf(msg = String.Empty, "", " / ") & "新築時の建設住宅性能評価書", "")
                    msg &= IIf(Data.B20.Check2_o, IIf(msg = String.Empty, "", " / ") & "（新築）住宅瑕疵担保責任保険の付保証明書", "")
                ' Code 2 uses the eight Check5_* flags instead. The Check2_* flags are ignored
                ' here even when some of them are True.
                Case 2
                    ' Example: with only Check5_u and Check5_ki True, the cell reads 耐震基準適合証明書 /
                    ' 構造計算書.
                    msg &= IIf(Data.B20.Check5_a, IIf(msg = String.Empty, "", " / ") & "既存住宅に係る建設住宅性能評価書（耐震等級1以上のもの）", "")
                    msg &= IIf(Data.B20.Check5_i, IIf(msg = String.Empty, "", " / ") & "既存住宅売買瑕疵保険の付保証明書", "")
                    msg &= IIf(Data.B20.Check5_u, IIf(msg = String.Empty, "", " / ") & "耐震基準適合証明書", "")
                    msg &= IIf(Data.B20.Check5_e, IIf(msg = String.Empty, "", " / ") & "住宅耐震改修証明書", "")
                    msg &= IIf(Data.B20.Check5_o, IIf(msg = String.Empty, "", " / ") & "耐震診断の結果報告書", "")
                    msg &= IIf(Data.B20.Check5_ka, IIf(msg = String.Empty, "", " / ") & "固定資産税減額証明書", "")
                    msg &= IIf(Data.B20.Check5_ki, IIf(msg = String.Empty, "", " / ") & "構造計算書", "")
                    msg &= IIf(Data.B20.Check5_ke, IIf(msg = String.Empty, "", " / ") & "構造確認書", "")


            End Select
            ' The cell is written even when msg is empty, so a Check1 other than 1 or 2, or no
            ' flags set, clears the template's DocumentName cell.
            Creator.Cell("**DocumentName").Str = msg


            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' This sheet has no data cells; only the sheet lookup runs. An exception from the lookup makes
    ''' it return False.
    ''' </summary>
    Public Function 第3面() As Boolean
        Dim Response As Boolean = False

        Try
            ' Only the lookup and the selection run. Create still calls this method so that a
            ' template without this sheet shows up as False.
            Creator.SheetNo = Creator.SheetNo2(Report.第3面.ToString)

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' This sheet has no data cells; only the sheet lookup runs, as in 第3面.
    ''' </summary>
    Public Function 第4面() As Boolean
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第4面.ToString)

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第5面 調査結果の概要B-1 構造」
    ''' </summary>
    Public Function 第5面() As Boolean

        ' On the detail sheets, every box of a group is first reset to □ and the Select then ticks
        ' at most one box. A code outside the mapped range leaves the whole group empty instead of
        ' keeping template content. Result has four boxes here, so code 4, which the summary
        ' sheets strike through, is ticked here.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第5面.ToString)
            Creator.Cell("**B01_Result1").Str = "□"
            Creator.Cell("**B01_Result2").Str = "□"
            Creator.Cell("**B01_Result3").Str = "□"
            Creator.Cell("**B01_Result4").Str = "□"

            ' Example: Result = 2 leaves boxes 1, 3 and 4 as the □ just written and turns box 2
            ' into ■. Result = 5 leaves all four boxes □.
            Select Case Data.B01.Result
                Case 1
                    Creator.Cell("**B01_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B01_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B01_Result4").Str = "■"
            End Select
            Creator.Cell("**B01_Check1_1").Str = "□"
            Creator.Cell("**B01_Check1_2").Str = "□"
            Creator.Cell("**B01_Check1_3").Str = "□"

            ' Check1 is a three-box group, and codes 1 to 3 are mapped.
            Select Case Data.B01.Check1
                Case 1
                    Creator.Cell("**B01_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check1_2").Str = "■"
                Case 3
                    Creator.Cell("**B01_Check1_3").Str = "■"
            End Select

            Creator.Cell("**B01_Check2_1").Str = "□"
            Creator.Cell("**B01_Check2_2").Str = "□"

            ' Check2 is a two-box group, and only codes 1 and 2 are mapped. The _a_ flags and the
            ' free-text _b cell that follow belong to it.
            Select Case Data.B01.Check2
                Case 1

                    Creator.Cell("**B01_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check2_2").Str = "■"
            End Select

            ' Boolean flags are written as ■ or □ in both branches, so they need no reset
            ' beforehand.
            Select Case Data.B01.Check2_a_E
                Case False
                    Creator.Cell("**B01_Check2_a_E").Str = "□"
                Case True
                    Creator.Cell("**B01_Check2_a_E").Str = "■"
            End Select

            Select Case Data.B01.Check2_a_W
                Case False
                    Creator.Cell("**B01_Check2_a_W").Str = "□"
                Case True
                    Creator.Cell("**B01_Check2_a_W").Str = "■"
            End Select

            Select Case Data.B01.Check2_a_S
                Case False
                    Creator.Cell("**B01_Check2_a_S").Str = "□"
                Case True
                    Creator.Cell("**B01_Check2_a_S").Str = "■"
            End Select

            Select Case Data.B01.Check2_a_N
                Case False
                    Creator.Cell("**B01_Check2_a_N").Str = "□"
                Case True
                    Creator.Cell("**B01_Check2_a_N").Str = "■"
            End Select

            ' The free-text entry of the group is written as stored, next to its ticked flags.
            Creator.Cell("**B01_Check2_b").Str = Data.B01.Check2_b
            ' Check3 repeats the Check2 layout: a two-box group, four _a_ flags and a free-text _b
            ' cell.
            Creator.Cell("**B01_Check3_1").Str = "□"
            Creator.Cell("**B01_Check3_2").Str = "□"

            Select Case Data.B01.Check3
                Case 1
                    Creator.Cell("**B01_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check3_2").Str = "■"
            End Select
            Select Case Data.B01.Check3_a_E
                Case False
                    Creator.Cell("**B01_Check3_a_E").Str = "□"
                Case True
                    Creator.Cell("**B01_Check3_a_E").Str = "■"
            End Select

            Select Case Data.B01.Check3_a_W
                Case False
                    Creator.Cell("**B01_Check3_a_W").Str = "□"
                Case True
                    Creator.Cell("**B01_Check3_a_W").Str = "■"
            End Select
            Select Case Data.B01.Check3_a_S
                Case False
                    Creator.Cell("**B01_Check3_a_S").Str = "□"
                Case True
                    Creator.Cell("**B01_Check3_a_S").Str = "■"
            End Select
            Select Case Data.B01.Check3_a_N
                Case False
                    Creator.Cell("**B01_Check3_a_N").Str = "□"
                Case True
                    Creator.Cell("**B01_Check3_a_N").Str = "■"
            End Select

            Creator.Cell("**B01_Check3_b").Str = Data.B01.Check3_b
            ' Check4 has the four _a_ flags but no free-text cell. Two more two-box groups,
            ' Check4_b and Check4_c, follow instead.
            Creator.Cell("**B01_Check4_1").Str = "□"
            Creator.Cell("**B01_Check4_2").Str = "□"
            Select Case Data.B01.Check4
                Case 1
                    Creator.Cell("**B01_Check4_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check4_2").Str = "■"
            End Select
            Select Case Data.B01.Check4_a_E
                Case False
                    Creator.Cell("**B01_Check4_a_E").Str = "□"
                Case True
                    Creator.Cell("**B01_Check4_a_E").Str = "■"
            End Select
            Select Case Data.B01.Check4_a_W
                Case False
                    Creator.Cell("**B01_Check4_a_W").Str = "□"
                Case True
                    Creator.Cell("**B01_Check4_a_W").Str = "■"
            End Select
            Select Case Data.B01.Check4_a_S
                Case False
                    Creator.Cell("**B01_Check4_a_S").Str = "□"
                Case True
                    Creator.Cell("**B01_Check4_a_S").Str = "■"
            End Select
            Select Case Data.B01.Check4_a_N
                Case False
                    Creator.Cell("**B01_Check4_a_N").Str = "□"
                Case True
                    Creator.Cell("**B01_Check4_a_N").Str = "■"
            End Select
            Creator.Cell("**B01_Check4_b_1").Str = "□"
            Creator.Cell("**B01_Check4_b_2").Str = "□"
            ' Check4_b is coded 1 or 2 like Check4 itself, not True or False. Any other value
            ' leaves both of its boxes □.
            Select Case Data.B01.Check4_b
                Case 1
                    Creator.Cell("**B01_Check4_b_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check4_b_2").Str = "■"
            End Select
            Creator.Cell("**B01_Check4_c_1").Str = "□"
            Creator.Cell("**B01_Check4_c_2").Str = "□"
            Select Case Data.B01.Check4_c
                Case 1
                    Creator.Cell("**B01_Check4_c_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check4_c_2").Str = "■"
            End Select
            ' Check5 and Check6 each have a two-box group and four _a_ flags, with no free-text
            ' cell.
            Creator.Cell("**B01_Check5_1").Str = "□"
            Creator.Cell("**B01_Check5_2").Str = "□"
            Select Case Data.B01.Check5
                Case 1
                    Creator.Cell("**B01_Check5_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check5_2").Str = "■"
            End Select
            Select Case Data.B01.Check5_a_E
                Case False
                    Creator.Cell("**B01_Check5_a_E").Str = "□"
                Case True
                    Creator.Cell("**B01_Check5_a_E").Str = "■"
            End Select
            Select Case Data.B01.Check5_a_W
                Case False
                    Creator.Cell("**B01_Check5_a_W").Str = "□"
                Case True
                    Creator.Cell("**B01_Check5_a_W").Str = "■"
            End Select
            Select Case Data.B01.Check5_a_S
                Case False
                    Creator.Cell("**B01_Check5_a_S").Str = "□"
                Case True
                    Creator.Cell("**B01_Check5_a_S").Str = "■"
            End Select
            Select Case Data.B01.Check5_a_N
                Case False
                    Creator.Cell("**B01_Check5_a_N").Str = "□"
                Case True
                    Creator.Cell("**B01_Check5_a_N").Str = "■"
            End Select

            Creator.Cell("**B01_Check6_1").Str = "□"
            Creator.Cell("**B01_Check6_2").Str = "□"
            Select Case Data.B01.Check6
                Case 1
                    Creator.Cell("**B01_Check6_1").Str = "■"
                Case 2
                    Creator.Cell("**B01_Check6_2").Str = "■"
            End Select
            Select Case Data.B01.Check6_a_E
                Case False
                    Creator.Cell("**B01_Check6_a_E").Str = "□"
                Case True
                    Creator.Cell("**B01_Check6_a_E").Str = "■"
            End Select
            Select Case Data.B01.Check6_a_W
                Case False
                    Creator.Cell("**B01_Check6_a_W").Str = "□"
                Case True
                    Creator.Cell("**B01_Check6_a_W").Str = "■"
            End Select
            Select Case Data.B01.Check6_a_S
                Case False
                    Creator.Cell("**B01_Check6_a_S").Str = "□"
                Case True
                    Creator.Cell("**B01_Check6_a_S").Str = "■"
            End Select
            Select Case Data.B01.Check6_a_N
                Case False
                    Creator.Cell("**B01_Check6_a_N").Str = "□"
                Case True
                    Creator.Cell("**B01_Check6_a_N").Str = "■"
            End Select

            ' The remarks cell of this sheet holds only the B01 remarks.
            Creator.Cell("**Bikou").Str = Data.B01.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第6面 調査結果の概要B-2 雨水の浸入防止」
    ''' </summary>
    Public Function 第6面() As Boolean

        ' Fills items B02 and B03 on one sheet: both results first, then the checks of each item.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第6面.ToString)

            ' B02's result boxes and then B03's are written before any check. Both item rows at
            ' the top of the sheet are therefore already set even if a later write fails.
            Creator.Cell("**B02_Result1").Str = "□"
            Creator.Cell("**B02_Result2").Str = "□"
            Creator.Cell("**B02_Result3").Str = "□"
            Creator.Cell("**B02_Result4").Str = "□"
            Select Case Data.B02.Result
                Case 1
                    Creator.Cell("**B02_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B02_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B02_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B02_Result4").Str = "■"
            End Select

            Creator.Cell("**B03_Result1").Str = "□"
            Creator.Cell("**B03_Result2").Str = "□"
            Creator.Cell("**B03_Result3").Str = "□"
            Creator.Cell("**B03_Result4").Str = "□"
            Select Case Data.B03.Result
                Case 1
                    Creator.Cell("**B03_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B03_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B03_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B03_Result4").Str = "■"
            End Select

            ' B02 has one check: a two-box group plus the free-text cells Check1_a and Check1_b.
            Creator.Cell("**B02_Check1_1").Str = "□"
            Creator.Cell("**B02_Check1_2").Str = "□"
            Select Case Data.B02.Check1
                Case 1
                    Creator.Cell("**B02_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B02_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B02_Check1_a").Str = Data.B02.Check1_a

            Creator.Cell("**B02_Check1_b").Str = Data.B02.Check1_b

            ' B03 has three checks. Check1 and Check3 carry two free-text cells each, and Check2
            ' carries one.
            Creator.Cell("**B03_Check1_1").Str = "□"
            Creator.Cell("**B03_Check1_2").Str = "□"
            Select Case Data.B03.Check1
                Case 1
                    Creator.Cell("**B03_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B03_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B03_Check1_a").Str = Data.B03.Check1_a

            Creator.Cell("**B03_Check1_b").Str = Data.B03.Check1_b

            Creator.Cell("**B03_Check2_1").Str = "□"
            Creator.Cell("**B03_Check2_2").Str = "□"

            Select Case Data.B03.Check2
                Case 1
                    Creator.Cell("**B03_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B03_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B03_Check2_a").Str = Data.B03.Check2_a

            Creator.Cell("**B03_Check3_1").Str = "□"
            Creator.Cell("**B03_Check3_2").Str = "□"
            Select Case Data.B03.Check3
                Case 1
                    Creator.Cell("**B03_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B03_Check3_2").Str = "■"
            End Select
            Creator.Cell("**B03_Check3_a").Str = Data.B03.Check3_a

            Creator.Cell("**B03_Check3_b").Str = Data.B03.Check3_b

            ' The remarks of both items share one cell, separated by a line break. When the first
            ' is empty, the cell starts with an empty line.
            Creator.Cell("**Bikou").Str = Data.B02.Bikou & vbNewLine & Data.B03.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第7面 調査結果の概要B-3 対上部構造上屋の劣化」
    ''' </summary>
    Public Function 第7面() As Boolean

        ' Fills item B04. Each check has a two-box group followed by two free-text cells, except
        ' Check4, which has one.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第7面.ToString)

            Creator.Cell("**B04_Result1").Str = "□"
            Creator.Cell("**B04_Result2").Str = "□"
            Creator.Cell("**B04_Result3").Str = "□"
            Creator.Cell("**B04_Result4").Str = "□"
            Select Case Data.B04.Result
                Case 1
                    Creator.Cell("**B04_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B04_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B04_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B04_Result4").Str = "■"
            End Select

            ' Check1 to Check3 share one layout. Adding a check means copying the two reset lines,
            ' the Select, and the _a and _b writes together.
            Creator.Cell("**B04_Check1_1").Str = "□"
            Creator.Cell("**B04_Check1_2").Str = "□"
            Select Case Data.B04.Check1
                Case 1
                    Creator.Cell("**B04_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B04_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B04_Check1_a").Str = Data.B04.Check1_a
            Creator.Cell("**B04_Check1_b").Str = Data.B04.Check1_b

            Creator.Cell("**B04_Check2_1").Str = "□"
            Creator.Cell("**B04_Check2_2").Str = "□"
            Select Case Data.B04.Check2
                Case 1
                    Creator.Cell("**B04_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B04_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B04_Check2_a").Str = Data.B04.Check2_a
            Creator.Cell("**B04_Check2_b").Str = Data.B04.Check2_b


            Creator.Cell("**B04_Check3_1").Str = "□"
            Creator.Cell("**B04_Check3_2").Str = "□"
            Select Case Data.B04.Check3
                Case 1
                    Creator.Cell("**B04_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B04_Check3_2").Str = "■"
            End Select
            Creator.Cell("**B04_Check3_a").Str = Data.B04.Check3_a
            Creator.Cell("**B04_Check3_b").Str = Data.B04.Check3_b


            Creator.Cell("**B04_Check4_1").Str = "□"
            Creator.Cell("**B04_Check4_2").Str = "□"
            Select Case Data.B04.Check4
                Case 1
                    Creator.Cell("**B04_Check4_1").Str = "■"
                Case 2
                    Creator.Cell("**B04_Check4_2").Str = "■"
            End Select
            Creator.Cell("**B04_Check4_a").Str = Data.B04.Check4_a

            ' Only B04's remarks go into the remarks cell of this sheet.
            Creator.Cell("**Bikou").Str = Data.B04.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第8面 調査結果の概要B-4 漏代部分を除く劣化」
    ''' </summary>
    Public Function 第8面() As Boolean

        ' Fills item B05. Check1 has four boxes; every other check has two boxes plus four Boolean
        ' flags.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第8面.ToString)

            Creator.Cell("**B05_Result1").Str = "□"
            Creator.Cell("**B05_Result2").Str = "□"
            Creator.Cell("**B05_Result3").Str = "□"
            Creator.Cell("**B05_Result4").Str = "□"
            Select Case Data.B05.Result
                Case 1
                    Creator.Cell("**B05_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B05_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B05_Result4").Str = "■"
            End Select

            ' Check1 is the only four-box group among the checks on this sheet, and codes 1 to 4
            ' each tick one box.
            Creator.Cell("**B05_Check1_1").Str = "□"
            Creator.Cell("**B05_Check1_2").Str = "□"
            Creator.Cell("**B05_Check1_3").Str = "□"
            Creator.Cell("**B05_Check1_4").Str = "□"
            Select Case Data.B05.Check1
                Case 1
                    Creator.Cell("**B05_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check1_2").Str = "■"
                Case 3
                    Creator.Cell("**B05_Check1_3").Str = "■"
                Case 4
                    Creator.Cell("**B05_Check1_4").Str = "■"
            End Select

            ' Check2 to Check7 share the two-box group with four _a_ flags. Check2, Check3 and
            ' Check5 also have a free-text _b cell, while Check4, Check6 and Check7 have none.
            Creator.Cell("**B05_Check2_1").Str = "□"
            Creator.Cell("**B05_Check2_2").Str = "□"
            Select Case Data.B05.Check2
                Case 1
                    Creator.Cell("**B05_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check2_2").Str = "■"
            End Select

            Select Case Data.B05.Check2_a_E
                Case False
                    Creator.Cell("**B05_Check2_a_E").Str = "□"
                Case True
                    Creator.Cell("**B05_Check2_a_E").Str = "■"
            End Select
            Select Case Data.B05.Check2_a_W
                Case False
                    Creator.Cell("**B05_Check2_a_W").Str = "□"
                Case True
                    Creator.Cell("**B05_Check2_a_W").Str = "■"
            End Select
            Select Case Data.B05.Check2_a_S
                Case False
                    Creator.Cell("**B05_Check2_a_S").Str = "□"
                Case True
                    Creator.Cell("**B05_Check2_a_S").Str = "■"
            End Select
            Select Case Data.B05.Check2_a_N
                Case False
                    Creator.Cell("**B05_Check2_a_N").Str = "□"
                Case True
                    Creator.Cell("**B05_Check2_a_N").Str = "■"
            End Select

            Creator.Cell("**B05_Check2_b").Str = Data.B05.Check2_b

            Creator.Cell("**B05_Check3_1").Str = "□"
            Creator.Cell("**B05_Check3_2").Str = "□"
            Select Case Data.B05.Check3
                Case 1
                    Creator.Cell("**B05_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check3_2").Str = "■"
            End Select

            Select Case Data.B05.Check3_a_E
                Case False
                    Creator.Cell("**B05_Check3_a_E").Str = "□"
                Case True
                    Creator.Cell("**B05_Check3_a_E").Str = "■"
            End Select
            Select Case Data.B05.Check3_a_W
                Case False
                    Creator.Cell("**B05_Check3_a_W").Str = "□"
                Case True
                    Creator.Cell("**B05_Check3_a_W").Str = "■"
            End Select
            Select Case Data.B05.Check3_a_S
                Case False
                    Creator.Cell("**B05_Check3_a_S").Str = "□"
                Case True
                    Creator.Cell("**B05_Check3_a_S").Str = "■"
            End Select
            Select Case Data.B05.Check3_a_N
                Case False
                    Creator.Cell("**B05_Check3_a_N").Str = "□"
                Case True
                    Creator.Cell("**B05_Check3_a_N").Str = "■"
            End Select

            Creator.Cell("**B05_Check3_b").Str = Data.B05.Check3_b

            Creator.Cell("**B05_Check4_1").Str = "□"
            Creator.Cell("**B05_Check4_2").Str = "□"
            Select Case Data.B05.Check4
                Case 1
                    Creator.Cell("**B05_Check4_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check4_2").Str = "■"
            End Select
            Select Case Data.B05.Check4_a_E
                Case False
                    Creator.Cell("**B05_Check4_a_E").Str = "□"
                Case True
                    Creator.Cell("**B05_Check4_a_E").Str = "■"
            End Select
            Select Case Data.B05.Check4_a_W
                Case False
                    Creator.Cell("**B05_Check4_a_W").Str = "□"
                Case True
                    Creator.Cell("**B05_Check4_a_W").Str = "■"
            End Select
            Select Case Data.B05.Check4_a_S
                Case False
                    Creator.Cell("**B05_Check4_a_S").Str = "□"
                Case True
                    Creator.Cell("**B05_Check4_a_S").Str = "■"
            End Select
            Select Case Data.B05.Check4_a_N
                Case False
                    Creator.Cell("**B05_Check4_a_N").Str = "□"
                Case True
                    Creator.Cell("**B05_Check4_a_N").Str = "■"
            End Select

            Creator.Cell("**B05_Check5_1").Str = "□"
            Creator.Cell("**B05_Check5_2").Str = "□"
            Select Case Data.B05.Check5
                Case 1
                    Creator.Cell("**B05_Check5_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check5_2").Str = "■"
            End Select
            Select Case Data.B05.Check5_a_E
                Case False
                    Creator.Cell("**B05_Check5_a_E").Str = "□"
                Case True
                    Creator.Cell("**B05_Check5_a_E").Str = "■"
            End Select
            Select Case Data.B05.Check5_a_W
                Case False
                    Creator.Cell("**B05_Check5_a_W").Str = "□"
                Case True
                    Creator.Cell("**B05_Check5_a_W").Str = "■"
            End Select
            Select Case Data.B05.Check5_a_S
                Case False
                    Creator.Cell("**B05_Check5_a_S").Str = "□"
                Case True
                    Creator.Cell("**B05_Check5_a_S").Str = "■"
            End Select
            Select Case Data.B05.Check5_a_N
                Case False
                    Creator.Cell("**B05_Check5_a_N").Str = "□"
                Case True
                    Creator.Cell("**B05_Check5_a_N").Str = "■"
            End Select

            Creator.Cell("**B05_Check5_b").Str = Data.B05.Check5_b

            Creator.Cell("**B05_Check6_1").Str = "□"
            Creator.Cell("**B05_Check6_2").Str = "□"
            Select Case Data.B05.Check6
                Case 1
                    Creator.Cell("**B05_Check6_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check6_2").Str = "■"
            End Select
            Select Case Data.B05.Check6_a_E
                Case False
                    Creator.Cell("**B05_Check6_a_E").Str = "□"
                Case True
                    Creator.Cell("**B05_Check6_a_E").Str = "■"
            End Select
            Select Case Data.B05.Check6_a_W
                Case False
                    Creator.Cell("**B05_Check6_a_W").Str = "□"
                Case True
                    Creator.Cell("**B05_Check6_a_W").Str = "■"
            End Select
            Select Case Data.B05.Check6_a_S
                Case False
                    Creator.Cell("**B05_Check6_a_S").Str = "□"
                Case True
                    Creator.Cell("**B05_Check6_a_S").Str = "■"
            End Select
            Select Case Data.B05.Check6_a_N
                Case False
                    Creator.Cell("**B05_Check6_a_N").Str = "□"
                Case True
                    Creator.Cell("**B05_Check6_a_N").Str = "■"
            End Select

            Creator.Cell("**B05_Check7_1").Str = "□"
            Creator.Cell("**B05_Check7_2").Str = "□"
            Select Case Data.B05.Check7
                Case 1
                    Creator.Cell("**B05_Check7_1").Str = "■"
                Case 2
                    Creator.Cell("**B05_Check7_2").Str = "■"
            End Select
            Select Case Data.B05.Check7_a_E
                Case False
                    Creator.Cell("**B05_Check7_a_E").Str = "□"
                Case True
                    Creator.Cell("**B05_Check7_a_E").Str = "■"
            End Select
            Select Case Data.B05.Check7_a_W
                Case False
                    Creator.Cell("**B05_Check7_a_W").Str = "□"
                Case True
                    Creator.Cell("**B05_Check7_a_W").Str = "■"
            End Select
            Select Case Data.B05.Check7_a_S
                Case False
                    Creator.Cell("**B05_Check7_a_S").Str = "□"
                Case True
                    Creator.Cell("**B05_Check7_a_S").Str = "■"
            End Select
            Select Case Data.B05.Check7_a_N
                Case False
                    Creator.Cell("**B05_Check7_a_N").Str = "□"
                Case True
                    Creator.Cell("**B05_Check7_a_N").Str = "■"
            End Select

            ' Only B05's remarks go into the remarks cell.
            Creator.Cell("**Bikou").Str = Data.B05.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第9面 調査結果の概要B-5 施工　その他」
    ''' </summary>
    Public Function 第9面() As Boolean

        ' Fills items B06 and B07 on one sheet. The remarks are joined with a line break, as on
        ' 第6面.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第9面.ToString)

            ' The result groups of B06 and B07 come first, four boxes each.
            Creator.Cell("**B06_Result1").Str = "□"
            Creator.Cell("**B06_Result2").Str = "□"
            Creator.Cell("**B06_Result3").Str = "□"
            Creator.Cell("**B06_Result4").Str = "□"
            Select Case Data.B06.Result
                Case 1
                    Creator.Cell("**B06_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B06_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B06_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B06_Result4").Str = "■"
            End Select
            Creator.Cell("**B07_Result1").Str = "□"
            Creator.Cell("**B07_Result2").Str = "□"
            Creator.Cell("**B07_Result3").Str = "□"
            Creator.Cell("**B07_Result4").Str = "□"
            Select Case Data.B07.Result
                Case 1
                    Creator.Cell("**B07_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B07_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B07_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B07_Result4").Str = "■"
            End Select

            ' B06 has one check, with the four _a_ flags and a free-text _b cell.
            Creator.Cell("**B06_Check1_1").Str = "□"
            Creator.Cell("**B06_Check1_2").Str = "□"
            Select Case Data.B06.Check1
                Case 1
                    Creator.Cell("**B06_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B06_Check1_2").Str = "■"
            End Select

            Select Case Data.B06.Check1_a_E
                Case False
                    Creator.Cell("**B06_Check1_a_E").Str = "□"
                Case True
                    Creator.Cell("**B06_Check1_a_E").Str = "■"
            End Select
            Select Case Data.B06.Check1_a_W
                Case False
                    Creator.Cell("**B06_Check1_a_W").Str = "□"
                Case True
                    Creator.Cell("**B06_Check1_a_W").Str = "■"
            End Select
            Select Case Data.B06.Check1_a_S
                Case False
                    Creator.Cell("**B06_Check1_a_S").Str = "□"
                Case True
                    Creator.Cell("**B06_Check1_a_S").Str = "■"
            End Select
            Select Case Data.B06.Check1_a_N
                Case False
                    Creator.Cell("**B06_Check1_a_N").Str = "□"
                Case True
                    Creator.Cell("**B06_Check1_a_N").Str = "■"
            End Select


            Creator.Cell("**B06_Check1_b").Str = Data.B06.Check1_b

            ' B07 has two checks, each a two-box group followed by two free-text cells.
            Creator.Cell("**B07_Check1_1").Str = "□"
            Creator.Cell("**B07_Check1_2").Str = "□"
            Select Case Data.B07.Check1
                Case 1
                    Creator.Cell("**B07_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B07_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B07_Check1_a").Str = Data.B07.Check1_a
            Creator.Cell("**B07_Check1_b").Str = Data.B07.Check1_b


            Creator.Cell("**B07_Check2_1").Str = "□"
            Creator.Cell("**B07_Check2_2").Str = "□"
            Select Case Data.B07.Check2
                Case 1
                    Creator.Cell("**B07_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B07_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B07_Check2_a").Str = Data.B07.Check2_a
            Creator.Cell("**B07_Check2_b").Str = Data.B07.Check2_b

            Creator.Cell("**Bikou").Str = Data.B06.Bikou & vbNewLine & Data.B07.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第10面 調査結果の概要B-6 施工2　対上部構造　取旧口等」
    ''' </summary>
    Public Function 第10面() As Boolean

        ' Fills items B08 and B09 on one sheet in the same two-item pattern.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第10面.ToString)

            ' Both result groups are written before the checks, as on 第6面 and 第9面.
            Creator.Cell("**B08_Result1").Str = "□"
            Creator.Cell("**B08_Result2").Str = "□"
            Creator.Cell("**B08_Result3").Str = "□"
            Creator.Cell("**B08_Result4").Str = "□"
            Select Case Data.B08.Result
                Case 1
                    Creator.Cell("**B08_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B08_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B08_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B08_Result4").Str = "■"
            End Select

            Creator.Cell("**B09_Result1").Str = "□"
            Creator.Cell("**B09_Result2").Str = "□"
            Creator.Cell("**B09_Result3").Str = "□"
            Creator.Cell("**B09_Result4").Str = "□"
            Select Case Data.B09.Result
                Case 1
                    Creator.Cell("**B09_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B09_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B09_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B09_Result4").Str = "■"
            End Select

            ' B08's single check has one free-text cell, while B09's has two.
            Creator.Cell("**B08_Check1_1").Str = "□"
            Creator.Cell("**B08_Check1_2").Str = "□"
            Select Case Data.B08.Check1
                Case 1
                    Creator.Cell("**B08_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B08_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B08_Check1_a").Str = Data.B08.Check1_a

            Creator.Cell("**B09_Check1_1").Str = "□"
            Creator.Cell("**B09_Check1_2").Str = "□"
            Select Case Data.B09.Check1
                Case 1
                    Creator.Cell("**B09_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B09_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B09_Check1_a").Str = Data.B09.Check1_a
            Creator.Cell("**B09_Check1_b").Str = Data.B09.Check1_b

            Creator.Cell("**Bikou").Str = Data.B08.Bikou & vbNewLine & Data.B09.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第11面 調査結果の概要B-7【B-10】　施工3 対下部構造（構造）」
    ''' </summary>
    Public Function 第11面() As Boolean

        ' Fills item B10: its four-box result and its three checks with free text.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第11面.ToString)

            ' Code 4 ticks the fourth box here. On 重要事項説明用 and 第2面 the same code clears B10's
            ' boxes and draws the double lines instead.
            Creator.Cell("**B10_Result1").Str = "□"
            Creator.Cell("**B10_Result2").Str = "□"
            Creator.Cell("**B10_Result3").Str = "□"
            Creator.Cell("**B10_Result4").Str = "□"
            Select Case Data.B10.Result
                Case 1
                    Creator.Cell("**B10_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B10_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B10_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B10_Result4").Str = "■"
            End Select

            ' Check1 has no free-text cell, while Check2 and Check3 each have one _a cell.
            Creator.Cell("**B10_Check1_1").Str = "□"
            Creator.Cell("**B10_Check1_2").Str = "□"
            Select Case Data.B10.Check1
                Case 1
                    Creator.Cell("**B10_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B10_Check1_2").Str = "■"
            End Select

            ' These are the same Check2 and Check3 values that set flagFuka on the summary sheets.
            ' Here they only tick boxes, and nothing is judged.
            Creator.Cell("**B10_Check2_1").Str = "□"
            Creator.Cell("**B10_Check2_2").Str = "□"
            Select Case Data.B10.Check2
                Case 1
                    Creator.Cell("**B10_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B10_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B10_Check2_a").Str = Data.B10.Check2_a

            Creator.Cell("**B10_Check3_1").Str = "□"
            Creator.Cell("**B10_Check3_2").Str = "□"
            Select Case Data.B10.Check3
                Case 1
                    Creator.Cell("**B10_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B10_Check3_2").Str = "■"
            End Select
            Creator.Cell("**B10_Check3_a").Str = Data.B10.Check3_a

            Creator.Cell("**Bikou").Str = Data.B10.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第12面 2-5　コンクリートの圧縮強度」
    ''' </summary>
    Public Function 第12面() As Boolean

        ' Fills items B11 and B12 on one sheet. The "_loc" cells are written as stored text like
        ' the other free-text cells.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第12面.ToString)

            Creator.Cell("**B11_Result1").Str = "□"
            Creator.Cell("**B11_Result2").Str = "□"
            Creator.Cell("**B11_Result3").Str = "□"
            Creator.Cell("**B11_Result4").Str = "□"
            Select Case Data.B11.Result
                Case 1
                    Creator.Cell("**B11_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B11_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B11_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B11_Result4").Str = "■"
            End Select

            Creator.Cell("**B12_Result1").Str = "□"
            Creator.Cell("**B12_Result2").Str = "□"
            Creator.Cell("**B12_Result3").Str = "□"
            Creator.Cell("**B12_Result4").Str = "□"
            Select Case Data.B12.Result
                Case 1
                    Creator.Cell("**B12_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B12_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B12_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B12_Result4").Str = "■"
            End Select

            ' B11 has three checks: Check1 with boxes only, Check2 with the _1a, _2a and _loc
            ' cells, and Check3 with _1a and _2a.
            Creator.Cell("**B11_Check1_1").Str = "□"
            Creator.Cell("**B11_Check1_2").Str = "□"
            Select Case Data.B11.Check1
                Case 1
                    Creator.Cell("**B11_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B11_Check1_2").Str = "■"
            End Select

            Creator.Cell("**B11_Check2_1").Str = "□"
            Creator.Cell("**B11_Check2_2").Str = "□"
            Select Case Data.B11.Check2
                Case 1
                    Creator.Cell("**B11_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B11_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B11_Check2_1a").Str = Data.B11.Check2_1a
            Creator.Cell("**B11_Check2_2a").Str = Data.B11.Check2_2a
            Creator.Cell("**B11_Check2_loc").Str = Data.B11.Check2_loc


            Creator.Cell("**B11_Check3_1").Str = "□"
            Creator.Cell("**B11_Check3_2").Str = "□"
            Select Case Data.B11.Check3
                Case 1
                    Creator.Cell("**B11_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B11_Check3_2").Str = "■"
            End Select
            Creator.Cell("**B11_Check3_1a").Str = Data.B11.Check3_1a
            Creator.Cell("**B11_Check3_2a").Str = Data.B11.Check3_2a


            ' Of B12's checks, Check1 has boxes only, and Check2 and Check3 each add an _a cell
            ' and a _loc cell.
            Creator.Cell("**B12_Check1_1").Str = "□"
            Creator.Cell("**B12_Check1_2").Str = "□"
            Select Case Data.B12.Check1
                Case 1
                    Creator.Cell("**B12_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B12_Check1_2").Str = "■"
            End Select

            Creator.Cell("**B12_Check2_1").Str = "□"
            Creator.Cell("**B12_Check2_2").Str = "□"
            Select Case Data.B12.Check2
                Case 1
                    Creator.Cell("**B12_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B12_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B12_Check2_a").Str = Data.B12.Check2_a
            Creator.Cell("**B12_Check2_loc").Str = Data.B12.Check2_loc

            Creator.Cell("**B12_Check3_1").Str = "□"
            Creator.Cell("**B12_Check3_2").Str = "□"
            Select Case Data.B12.Check3
                Case 1
                    Creator.Cell("**B12_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B12_Check3_2").Str = "■"
            End Select
            Creator.Cell("**B12_Check3_a").Str = Data.B12.Check3_a
            Creator.Cell("**B12_Check3_loc").Str = Data.B12.Check3_loc

            Creator.Cell("**Bikou").Str = Data.B11.Bikou & vbNewLine & Data.B12.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第13面　3-2　外壁の雨水の浸入口」
    ''' </summary>
    Public Function 第13面() As Boolean

        ' Fills items B13 to B16 on one sheet. The results come first, then the checks of each
        ' item in order.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第13面.ToString)

            Creator.Cell("**B13_Result1").Str = "□"
            Creator.Cell("**B13_Result2").Str = "□"
            Creator.Cell("**B13_Result3").Str = "□"
            Creator.Cell("**B13_Result4").Str = "□"
            Select Case Data.B13.Result
                Case 1
                    Creator.Cell("**B13_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B13_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B13_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B13_Result4").Str = "■"
            End Select

            Creator.Cell("**B14_Result1").Str = "□"
            Creator.Cell("**B14_Result2").Str = "□"
            Creator.Cell("**B14_Result3").Str = "□"
            Creator.Cell("**B14_Result4").Str = "□"
            Select Case Data.B14.Result
                Case 1
                    Creator.Cell("**B14_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B14_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B14_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B14_Result4").Str = "■"
            End Select

            Creator.Cell("**B15_Result1").Str = "□"
            Creator.Cell("**B15_Result2").Str = "□"
            Creator.Cell("**B15_Result3").Str = "□"
            Creator.Cell("**B15_Result4").Str = "□"
            Select Case Data.B15.Result
                Case 1
                    Creator.Cell("**B15_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B15_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B15_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B15_Result4").Str = "■"
            End Select

            Creator.Cell("**B16_Result1").Str = "□"
            Creator.Cell("**B16_Result2").Str = "□"
            Creator.Cell("**B16_Result3").Str = "□"
            Creator.Cell("**B16_Result4").Str = "□"
            Select Case Data.B16.Result
                Case 1
                    Creator.Cell("**B16_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B16_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B16_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B16_Result4").Str = "■"
            End Select

            ' B13 has two checks, each a two-box group with four _a_ flags and no free text.
            Creator.Cell("**B13_Check1_1").Str = "□"
            Creator.Cell("**B13_Check1_2").Str = "□"
            Select Case Data.B13.Check1
                Case 1
                    Creator.Cell("**B13_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B13_Check1_2").Str = "■"
            End Select

            Select Case Data.B13.Check1_a_E
                Case False
                    Creator.Cell("**B13_Check1_a_E").Str = "□"
                Case True
                    Creator.Cell("**B13_Check1_a_E").Str = "■"
            End Select
            Select Case Data.B13.Check1_a_W
                Case False
                    Creator.Cell("**B13_Check1_a_W").Str = "□"
                Case True
                    Creator.Cell("**B13_Check1_a_W").Str = "■"
            End Select
            Select Case Data.B13.Check1_a_S
                Case False
                    Creator.Cell("**B13_Check1_a_S").Str = "□"
                Case True
                    Creator.Cell("**B13_Check1_a_S").Str = "■"
            End Select
            Select Case Data.B13.Check1_a_N
                Case False
                    Creator.Cell("**B13_Check1_a_N").Str = "□"
                Case True
                    Creator.Cell("**B13_Check1_a_N").Str = "■"
            End Select
            Creator.Cell("**B13_Check2_1").Str = "□"
            Creator.Cell("**B13_Check2_2").Str = "□"
            Select Case Data.B13.Check2
                Case 1
                    Creator.Cell("**B13_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B13_Check2_2").Str = "■"
            End Select
            Select Case Data.B13.Check2_a_E
                Case False
                    Creator.Cell("**B13_Check2_a_E").Str = "□"
                Case True
                    Creator.Cell("**B13_Check2_a_E").Str = "■"
            End Select
            Select Case Data.B13.Check2_a_W
                Case False
                    Creator.Cell("**B13_Check2_a_W").Str = "□"
                Case True
                    Creator.Cell("**B13_Check2_a_W").Str = "■"
            End Select
            Select Case Data.B13.Check2_a_S
                Case False
                    Creator.Cell("**B13_Check2_a_S").Str = "□"
                Case True
                    Creator.Cell("**B13_Check2_a_S").Str = "■"
            End Select
            Select Case Data.B13.Check2_a_N
                Case False
                    Creator.Cell("**B13_Check2_a_N").Str = "□"
                Case True
                    Creator.Cell("**B13_Check2_a_N").Str = "■"
            End Select
            ' B14 has the same two checks as B13.
            Creator.Cell("**B14_Check1_1").Str = "□"
            Creator.Cell("**B14_Check1_2").Str = "□"
            Select Case Data.B14.Check1
                Case 1
                    Creator.Cell("**B14_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B14_Check1_2").Str = "■"
            End Select
            Select Case Data.B14.Check1_a_E
                Case False
                    Creator.Cell("**B14_Check1_a_E").Str = "□"
                Case True
                    Creator.Cell("**B14_Check1_a_E").Str = "■"
            End Select
            Select Case Data.B14.Check1_a_W
                Case False
                    Creator.Cell("**B14_Check1_a_W").Str = "□"
                Case True
                    Creator.Cell("**B14_Check1_a_W").Str = "■"
            End Select
            Select Case Data.B14.Check1_a_S
                Case False
                    Creator.Cell("**B14_Check1_a_S").Str = "□"
                Case True
                    Creator.Cell("**B14_Check1_a_S").Str = "■"
            End Select
            Select Case Data.B14.Check1_a_N
                Case False
                    Creator.Cell("**B14_Check1_a_N").Str = "□"
                Case True
                    Creator.Cell("**B14_Check1_a_N").Str = "■"
            End Select
            Creator.Cell("**B14_Check2_1").Str = "□"
            Creator.Cell("**B14_Check2_2").Str = "□"
            Select Case Data.B14.Check2
                Case 1
                    Creator.Cell("**B14_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B14_Check2_2").Str = "■"
            End Select
            Select Case Data.B14.Check2_a_E
                Case False
                    Creator.Cell("**B14_Check2_a_E").Str = "□"
                Case True
                    Creator.Cell("**B14_Check2_a_E").Str = "■"
            End Select
            Select Case Data.B14.Check2_a_W
                Case False
                    Creator.Cell("**B14_Check2_a_W").Str = "□"
                Case True
                    Creator.Cell("**B14_Check2_a_W").Str = "■"
            End Select
            Select Case Data.B14.Check2_a_S
                Case False
                    Creator.Cell("**B14_Check2_a_S").Str = "□"
                Case True
                    Creator.Cell("**B14_Check2_a_S").Str = "■"
            End Select
            Select Case Data.B14.Check2_a_N
                Case False
                    Creator.Cell("**B14_Check2_a_N").Str = "□"
                Case True
                    Creator.Cell("**B14_Check2_a_N").Str = "■"
            End Select
            ' B15 has one check with the four _a_ flags and no free text.
            Creator.Cell("**B15_Check1_1").Str = "□"
            Creator.Cell("**B15_Check1_2").Str = "□"
            Select Case Data.B15.Check1
                Case 1
                    Creator.Cell("**B15_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B15_Check1_2").Str = "■"
            End Select
            Select Case Data.B15.Check1_a_E
                Case False
                    Creator.Cell("**B15_Check1_a_E").Str = "□"
                Case True
                    Creator.Cell("**B15_Check1_a_E").Str = "■"
            End Select
            Select Case Data.B15.Check1_a_W
                Case False
                    Creator.Cell("**B15_Check1_a_W").Str = "□"
                Case True
                    Creator.Cell("**B15_Check1_a_W").Str = "■"
            End Select
            Select Case Data.B15.Check1_a_S
                Case False
                    Creator.Cell("**B15_Check1_a_S").Str = "□"
                Case True
                    Creator.Cell("**B15_Check1_a_S").Str = "■"
            End Select
            Select Case Data.B15.Check1_a_N
                Case False
                    Creator.Cell("**B15_Check1_a_N").Str = "□"
                Case True
                    Creator.Cell("**B15_Check1_a_N").Str = "■"
            End Select

            ' B16 has one check with a single free-text _a cell.
            Creator.Cell("**B16_Check1_1").Str = "□"
            Creator.Cell("**B16_Check1_2").Str = "□"
            Select Case Data.B16.Check1
                Case 1
                    Creator.Cell("**B16_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B16_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B16_Check1_a").Str = Data.B16.Check1_a

            ' The four remarks are joined with line breaks, so each empty one still leaves its
            ' empty line in the cell.
            Creator.Cell("**Bikou").Str = Data.B13.Bikou & vbNewLine & Data.B14.Bikou & vbNewLine & Data.B15.Bikou & vbNewLine & Data.B16.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第14面 3-6　天井の雨水の浸入口」
    ''' </summary>
    Public Function 第14面() As Boolean

        ' Fills items B17 to B19 on one sheet. Their remarks are joined with line breaks into the
        ' single remarks cell.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第14面.ToString)

            Creator.Cell("**B17_Result1").Str = "□"
            Creator.Cell("**B17_Result2").Str = "□"
            Creator.Cell("**B17_Result3").Str = "□"
            Creator.Cell("**B17_Result4").Str = "□"
            Select Case Data.B17.Result
                Case 1
                    Creator.Cell("**B17_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B17_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B17_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B17_Result4").Str = "■"
            End Select

            Creator.Cell("**B18_Result1").Str = "□"
            Creator.Cell("**B18_Result2").Str = "□"
            Creator.Cell("**B18_Result3").Str = "□"
            Creator.Cell("**B18_Result4").Str = "□"
            Select Case Data.B18.Result
                Case 1
                    Creator.Cell("**B18_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B18_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B18_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B18_Result4").Str = "■"
            End Select

            Creator.Cell("**B19_Result1").Str = "□"
            Creator.Cell("**B19_Result2").Str = "□"
            Creator.Cell("**B19_Result3").Str = "□"
            Creator.Cell("**B19_Result4").Str = "□"
            Select Case Data.B19.Result
                Case 1
                    Creator.Cell("**B19_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B19_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B19_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B19_Result4").Str = "■"
            End Select

            Creator.Cell("**B17_Check1_1").Str = "□"
            Creator.Cell("**B17_Check1_2").Str = "□"
            Creator.Cell("**B17_Check1_3").Str = "□"
            Select Case Data.B17.Check1
                Case 1
                    Creator.Cell("**B17_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B17_Check1_2").Str = "■"
            End Select

            ' B17's Check2 has two boxes and a free-text _a cell.
            Creator.Cell("**B17_Check2_1").Str = "□"
            Creator.Cell("**B17_Check2_2").Str = "□"
            Select Case Data.B17.Check2
                Case 1
                    Creator.Cell("**B17_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B17_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B17_Check2_a").Str = Data.B17.Check2_a

            ' B18 has one check with an _a cell.
            Creator.Cell("**B18_Check1_1").Str = "□"
            Creator.Cell("**B18_Check1_2").Str = "□"
            Select Case Data.B18.Check1
                Case 1
                    Creator.Cell("**B18_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B18_Check1_2").Str = "■"
            End Select
            Creator.Cell("**B18_Check1_a").Str = Data.B18.Check1_a

            ' B19 has two checks, each with two boxes and four _a_ flags.
            Creator.Cell("**B19_Check1_1").Str = "□"
            Creator.Cell("**B19_Check1_2").Str = "□"
            Select Case Data.B19.Check1
                Case 1
                    Creator.Cell("**B19_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B19_Check1_2").Str = "■"
            End Select
            Select Case Data.B19.Check1_a_E
                Case False
                    Creator.Cell("**B19_Check1_a_E").Str = "□"
                Case True
                    Creator.Cell("**B19_Check1_a_E").Str = "■"
            End Select
            Select Case Data.B19.Check1_a_W
                Case False
                    Creator.Cell("**B19_Check1_a_W").Str = "□"
                Case True
                    Creator.Cell("**B19_Check1_a_W").Str = "■"
            End Select
            Select Case Data.B19.Check1_a_S
                Case False
                    Creator.Cell("**B19_Check1_a_S").Str = "□"
                Case True
                    Creator.Cell("**B19_Check1_a_S").Str = "■"
            End Select
            Select Case Data.B19.Check1_a_N
                Case False
                    Creator.Cell("**B19_Check1_a_N").Str = "□"
                Case True
                    Creator.Cell("**B19_Check1_a_N").Str = "■"
            End Select
            Creator.Cell("**B19_Check2_1").Str = "□"
            Creator.Cell("**B19_Check2_2").Str = "□"
            Select Case Data.B19.Check2
                Case 1
                    Creator.Cell("**B19_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B19_Check2_2").Str = "■"
            End Select
            Select Case Data.B19.Check2_a_E
                Case False
                    Creator.Cell("**B19_Check2_a_E").Str = "□"
                Case True
                    Creator.Cell("**B19_Check2_a_E").Str = "■"
            End Select
            Select Case Data.B19.Check2_a_W
                Case False
                    Creator.Cell("**B19_Check2_a_W").Str = "□"
                Case True
                    Creator.Cell("**B19_Check2_a_W").Str = "■"
            End Select
            Select Case Data.B19.Check2_a_S
                Case False
                    Creator.Cell("**B19_Check2_a_S").Str = "□"
                Case True
                    Creator.Cell("**B19_Check2_a_S").Str = "■"
            End Select
            Select Case Data.B19.Check2_a_N
                Case False
                    Creator.Cell("**B19_Check2_a_N").Str = "□"
                Case True
                    Creator.Cell("**B19_Check2_a_N").Str = "■"
            End Select

            Creator.Cell("**Bikou").Str = Data.B17.Bikou & vbNewLine & Data.B18.Bikou & vbNewLine & Data.B19.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第15面 調査結果の概要4_耐震　耐震性」
    ''' </summary>
    Public Function 第15面() As Boolean

        ' Fills item B20. Its result has three boxes, unlike the four of the other detail sheets,
        ' so code 4 leaves all three empty. The document flags of groups 2, 3, 5 and 6 are each
        ' written in both states.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第15面.ToString)

            Creator.Cell("**B20_Result1").Str = "□"
            Creator.Cell("**B20_Result2").Str = "□"
            Creator.Cell("**B20_Result3").Str = "□"
            Select Case Data.B20.Result
                Case 1
                    Creator.Cell("**B20_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B20_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B20_Result3").Str = "■"
            End Select

            ' Check1 decides which document group 第2面 lists: 1 for the Check2_* flags, 2 for the
            ' Check5_* flags. Here it only ticks one of two boxes, and every flag group below is
            ' written whatever Check1 holds.
            Creator.Cell("**B20_Check1_1").Str = "□"
            Creator.Cell("**B20_Check1_2").Str = "□"
            Select Case Data.B20.Check1
                Case 1
                    Creator.Cell("**B20_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B20_Check1_2").Str = "■"
            End Select

            ' The five Check2_* flags are shown here even when Check1 is 2. A flag can therefore
            ' show ■ on this sheet and still be missing from 第2面's document list.
            Select Case Data.B20.Check2_a
                Case False
                    Creator.Cell("**B20_Check2_a").Str = "□"
                Case True
                    Creator.Cell("**B20_Check2_a").Str = "■"
            End Select
            Select Case Data.B20.Check2_i
                Case False
                    Creator.Cell("**B20_Check2_i").Str = "□"
                Case True
                    Creator.Cell("**B20_Check2_i").Str = "■"
            End Select
            Select Case Data.B20.Check2_u
                Case False
                    Creator.Cell("**B20_Check2_u").Str = "□"
                Case True
                    Creator.Cell("**B20_Check2_u").Str = "■"
            End Select
            Select Case Data.B20.Check2_e
                Case False
                    Creator.Cell("**B20_Check2_e").Str = "□"
                Case True
                    Creator.Cell("**B20_Check2_e").Str = "■"
            End Select
            Select Case Data.B20.Check2_o
                Case False
                    Creator.Cell("**B20_Check2_o").Str = "□"
                Case True
                    Creator.Cell("**B20_Check2_o").Str = "■"
            End Select

            ' The Check3_* flags appear only on this sheet, because 第2面 does not list them.
            Select Case Data.B20.Check3_a
                Case False
                    Creator.Cell("**B20_Check3_a").Str = "□"
                Case True
                    Creator.Cell("**B20_Check3_a").Str = "■"
            End Select
            Select Case Data.B20.Check3_i
                Case False
                    Creator.Cell("**B20_Check3_i").Str = "□"
                Case True
                    Creator.Cell("**B20_Check3_i").Str = "■"
            End Select
            Select Case Data.B20.Check3_u
                Case False
                    Creator.Cell("**B20_Check3_u").Str = "□"
                Case True
                    Creator.Cell("**B20_Check3_u").Str = "■"
            End Select
            Select Case Data.B20.Check3_e
                Case False
                    Creator.Cell("**B20_Check3_e").Str = "□"
                Case True
                    Creator.Cell("**B20_Check3_e").Str = "■"
            End Select
            Select Case Data.B20.Check3_o
                Case False
                    Creator.Cell("**B20_Check3_o").Str = "□"
                Case True
                    Creator.Cell("**B20_Check3_o").Str = "■"
            End Select

            ' Check4 and Check7 have three boxes each, and codes outside 1 to 3 leave them empty.
            Creator.Cell("**B20_Check4_1").Str = "□"
            Creator.Cell("**B20_Check4_2").Str = "□"
            Creator.Cell("**B20_Check4_3").Str = "□"
            Select Case Data.B20.Check4
                Case 1
                    Creator.Cell("**B20_Check4_1").Str = "■"
                Case 2
                    Creator.Cell("**B20_Check4_2").Str = "■"
                Case 3
                    Creator.Cell("**B20_Check4_3").Str = "■"
            End Select
            ' These are the eight Check5_* flags that 第2面 lists when Check1 is 2.
            Select Case Data.B20.Check5_a
                Case False
                    Creator.Cell("**B20_Check5_a").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_a").Str = "■"
            End Select


            Select Case Data.B20.Check5_i
                Case False
                    Creator.Cell("**B20_Check5_i").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_i").Str = "■"
            End Select

            Select Case Data.B20.Check5_u
                Case False
                    Creator.Cell("**B20_Check5_u").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_u").Str = "■"
            End Select
            Select Case Data.B20.Check5_e
                Case False
                    Creator.Cell("**B20_Check5_e").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_e").Str = "■"
            End Select
            Select Case Data.B20.Check5_o
                Case False
                    Creator.Cell("**B20_Check5_o").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_o").Str = "■"
            End Select
            Select Case Data.B20.Check5_ka
                Case False
                    Creator.Cell("**B20_Check5_ka").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_ka").Str = "■"
            End Select
            Select Case Data.B20.Check5_ki
                Case False
                    Creator.Cell("**B20_Check5_ki").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_ki").Str = "■"
            End Select
            Select Case Data.B20.Check5_ke
                Case False
                    Creator.Cell("**B20_Check5_ke").Str = "□"
                Case True
                    Creator.Cell("**B20_Check5_ke").Str = "■"
            End Select

            ' Check6 has four flags, with the suffixes a, i, u and e.
            Select Case Data.B20.Check6_a
                Case False
                    Creator.Cell("**B20_Check6_a").Str = "□"
                Case True
                    Creator.Cell("**B20_Check6_a").Str = "■"
            End Select
            Select Case Data.B20.Check6_i
                Case False
                    Creator.Cell("**B20_Check6_i").Str = "□"
                Case True
                    Creator.Cell("**B20_Check6_i").Str = "■"
            End Select
            Select Case Data.B20.Check6_u
                Case False
                    Creator.Cell("**B20_Check6_u").Str = "□"
                Case True
                    Creator.Cell("**B20_Check6_u").Str = "■"
            End Select
            Select Case Data.B20.Check6_e
                Case False
                    Creator.Cell("**B20_Check6_e").Str = "□"
                Case True
                    Creator.Cell("**B20_Check6_e").Str = "■"
            End Select

            Creator.Cell("**B20_Check7_1").Str = "□"
            Creator.Cell("**B20_Check7_2").Str = "□"
            Creator.Cell("**B20_Check7_3").Str = "□"
            Select Case Data.B20.Check7
                Case 1
                    Creator.Cell("**B20_Check7_1").Str = "■"
                Case 2
                    Creator.Cell("**B20_Check7_2").Str = "■"
                Case 3
                    Creator.Cell("**B20_Check7_3").Str = "■"
            End Select

            ' B20's remarks alone fill the remarks cell.
            Creator.Cell("**Bikou").Str = Data.B20.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function


    ''' <summary>
    ''' run: 「第16面」
    ''' </summary>
    Public Function 第16面() As Boolean

        ' Fills item B21: a four-box result, two checks and their paired free-text cells.
        Dim Response As Boolean = False

        Try
            Creator.SheetNo = Creator.SheetNo2(Report.第16面.ToString)

            Creator.Cell("**B21_Result1").Str = "□"
            Creator.Cell("**B21_Result2").Str = "□"
            Creator.Cell("**B21_Result3").Str = "□"
            Creator.Cell("**B21_Result4").Str = "□"
            Select Case Data.B21.Result
                Case 1
                    Creator.Cell("**B21_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B21_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B21_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B21_Result4").Str = "■"
            End Select


            ' Check1 is followed by four free-text cells, a1, a2, b1 and b2. Check2 is followed by
            ' two, a1 and a2.
            Creator.Cell("**B21_Check1_1").Str = "□"
            Creator.Cell("**B21_Check1_2").Str = "□"
            Select Case Data.B21.Check1
                Case 1
                    Creator.Cell("**B21_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B21_Check1_2").Str = "■"
            End Select

            Creator.Cell("**B21_Check1_a1").Str = Data.B21.Check1_a1
            Creator.Cell("**B21_Check1_a2").Str = Data.B21.Check1_a2
            Creator.Cell("**B21_Check1_b1").Str = Data.B21.Check1_b1
            Creator.Cell("**B21_Check1_b2").Str = Data.B21.Check1_b2


            Creator.Cell("**B21_Check2_1").Str = "□"
            Creator.Cell("**B21_Check2_2").Str = "□"
            Select Case Data.B21.Check2
                Case 1
                    Creator.Cell("**B21_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B21_Check2_2").Str = "■"
            End Select

            Creator.Cell("**B21_Check2_a1").Str = Data.B21.Check2_a1
            Creator.Cell("**B21_Check2_a2").Str = Data.B21.Check2_a2

            Creator.Cell("**Bikou").Str = Data.B21.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「第17面」
    ''' </summary>
    Public Function 第17面() As Boolean

        ' Fills items B22 and B23 on one sheet. Each check is a two-box group followed by its
        ' free-text cells.
        Dim Response As Boolean = False

        Try

            Creator.SheetNo = Creator.SheetNo2(Report.第17面.ToString)

            Creator.Cell("**B22_Result1").Str = "□"
            Creator.Cell("**B22_Result2").Str = "□"
            Creator.Cell("**B22_Result3").Str = "□"
            Creator.Cell("**B22_Result4").Str = "□"
            Select Case Data.B22.Result
                Case 1
                    Creator.Cell("**B22_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B22_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B22_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B22_Result4").Str = "■"
            End Select

            Creator.Cell("**B23_Result1").Str = "□"
            Creator.Cell("**B23_Result2").Str = "□"
            Creator.Cell("**B23_Result3").Str = "□"
            Creator.Cell("**B23_Result4").Str = "□"

            Select Case Data.B23.Result
                Case 1
                    Creator.Cell("**B23_Result1").Str = "■"
                Case 2
                    Creator.Cell("**B23_Result2").Str = "■"
                Case 3
                    Creator.Cell("**B23_Result3").Str = "■"
                Case 4
                    Creator.Cell("**B23_Result4").Str = "■"
            End Select

            ' B22 has five checks, each a two-box group followed by one free-text _a cell.
            Creator.Cell("**B22_Check1_1").Str = "□"
            Creator.Cell("**B22_Check1_2").Str = "□"
            Select Case Data.B22.Check1
                Case 1
                    Creator.Cell("**B22_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B22_Check1_2").Str = "■"
            End Select

            Creator.Cell("**B22_Check1_a").Str = Data.B22.Check1_a

            Creator.Cell("**B22_Check2_1").Str = "□"
            Creator.Cell("**B22_Check2_2").Str = "□"
            Select Case Data.B22.Check2
                Case 1
                    Creator.Cell("**B22_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B22_Check2_2").Str = "■"
            End Select
            Creator.Cell("**B22_Check2_a").Str = Data.B22.Check2_a


            Creator.Cell("**B22_Check3_1").Str = "□"
            Creator.Cell("**B22_Check3_2").Str = "□"
            Select Case Data.B22.Check3
                Case 1
                    Creator.Cell("**B22_Check3_1").Str = "■"
                Case 2
                    Creator.Cell("**B22_Check3_2").Str = "■"
            End Select
            Creator.Cell("**B22_Check3_a").Str = Data.B22.Check3_a

            Creator.Cell("**B22_Check4_1").Str = "□"
            Creator.Cell("**B22_Check4_2").Str = "□"
            Select Case Data.B22.Check4
                Case 1
                    Creator.Cell("**B22_Check4_1").Str = "■"
                Case 2
                    Creator.Cell("**B22_Check4_2").Str = "■"
            End Select
            Creator.Cell("**B22_Check4_a").Str = Data.B22.Check4_a


            Creator.Cell("**B22_Check5_1").Str = "□"
            Creator.Cell("**B22_Check5_2").Str = "□"
            Select Case Data.B22.Check5
                Case 1
                    Creator.Cell("**B22_Check5_1").Str = "■"
                Case 2
                    Creator.Cell("**B22_Check5_2").Str = "■"
            End Select
            Creator.Cell("**B22_Check5_a").Str = Data.B22.Check5_a

            ' B23 has two checks. Check1 has _a, _b and _loc cells, and Check2 has _a and _b.
            Creator.Cell("**B23_Check1_1").Str = "□"
            Creator.Cell("**B23_Check1_2").Str = "□"
            Select Case Data.B23.Check1
                Case 1
                    Creator.Cell("**B23_Check1_1").Str = "■"
                Case 2
                    Creator.Cell("**B23_Check1_2").Str = "■"
            End Select


            Creator.Cell("**B23_Check1_a").Str = Data.B23.Check1_a
            Creator.Cell("**B23_Check1_b").Str = Data.B23.Check1_b
            Creator.Cell("**B23_Check1_loc").Str = Data.B23.Check1_loc


            Creator.Cell("**B23_Check2_1").Str = "□"
            Creator.Cell("**B23_Check2_2").Str = "□"
            Select Case Data.B23.Check2
                Case 1
                    Creator.Cell("**B23_Check2_1").Str = "■"
                Case 2
                    Creator.Cell("**B23_Check2_2").Str = "■"
            End Select

            Creator.Cell("**B23_Check2_a").Str = Data.B23.Check2_a
            Creator.Cell("**B23_Check2_b").Str = Data.B23.Check2_b

            Creator.Cell("**Bikou").Str = Data.B22.Bikou & vbNewLine & Data.B23.Bikou

            Response = True
        Catch ex As Exception
            Response = False
        End Try

        Return Response
    End Function

    ''' <summary>
    ''' run: 「現況写真」
    ''' </summary>
    Public Function 現況写真() As Boolean

        ' The configuration is read once here to get the save folder under which each building's
        ' photos are stored.
        Dim Config As New clsConfig

        ' Response starts at False and becomes True only at the end of the Try, so a failure
        ' anywhere inside it returns False.
        Dim Response As Boolean = False

        ' The photo folder is SaveFolder\SAVE\<trimmed building name>\. This line, the sheet
        ' lookup below, and the clsConfig construction all run before the Try. An exception
        ' here, for example from Trim on a TatemonoName that is Nothing, leaves this method and
        ' Create instead of returning False.
        Dim PhotoFolder As String = Config.Load.FolderInfo.SaveFolder & _
                                        "\SAVE\" & _
                                        Data.Info.TatemonoName.Trim & _
                                        "\"

        ' This holds the path of the thumbnail made for the current photo. It is reassigned for
        ' every photo.
        Dim _thumb As String = ""

        ' This is the index of the template photo sheet. The copies are placed at the indices
        ' right after it.
        Dim _PhotoSheet As Integer = Me.Creator.SheetNo2(Report.現況写真.ToString)

        ' Three is the grouping unit for the formatted rows. Each photo still takes a single row
        ' with its number in column 0, its image in column 1 and its comments in column 2.
        Dim _BuPhotoColumnsCountPerPage As Integer = 3

        ' This value is used only as the start for _Row and _BuPhotoRows_All, so raising it moves
        ' the first photo row further down each copied sheet.
        Dim _BuPhotoRowsCountPerPage As Integer = 3

        ' This starting value is replaced for each section before it is read, so it never affects
        ' a copied sheet.
        Dim _BuPhotoRows_All As Integer = _BuPhotoRowsCountPerPage

        ' _Row is the first photo row of a copied sheet and is never changed inside the loops. Row
        ' 2 above it holds the section title.
        Dim _Row As Integer = _BuPhotoRowsCountPerPage

        ' This value is also recomputed for each section before use. With the starting values it
        ' would be 3 + 3 = 6.
        Dim _totalRow As Integer = _Row + _BuPhotoRows_All

        Dim _PhotoIndex As Integer = 0
        Dim _tmpWidth As Integer = 0

        ' i is the loop counter for the row copies and is reused for every section.
        Dim i As Integer

        '２．部位ごとの写真シートの場合

        '　分割のために同じシートをコピーしていく。

        Dim _DataListBuui As New Dictionary(Of String, System.Collections.Generic.List(Of Photo))

        ' _sheetCount starts at the template index and rises by one per section, so it is always
        ' the index of the copy currently being filled.
        Dim _sheetCount As Integer
        ' _tmpHeight holds the drawn height derived from _tmpWidth. It is reset for each section
        ' and recomputed for each photo that has a thumbnail.
        Dim _tmpHeight As Integer = 0

        ' Everything from the section scan to the template deletion is inside this Try, so any
        ' failure there ends in the message box below.
        Try
            ' Starting at the template index means the first increment in the loop puts the first
            ' copy directly after the template.
            _sheetCount = _PhotoSheet

            ' A section is included only when its object exists, its Photos list exists and the
            ' list has at least one photo. Sections without photos produce no sheet. The overall
            ' photos from Info come first, under the title 全景.
            If Data.Info IsNot Nothing AndAlso Data.Info.Photos IsNot Nothing AndAlso Data.Info.Photos.Count > 0 Then
                ' Dictionary.Add throws ArgumentException on a repeated key, so every section
                ' title has to be distinct. These keys are also the titles written to the copied
                ' sheets.
                _DataListBuui.Add("全景", Data.Info.Photos)
            End If

            If Data.B01 IsNot Nothing AndAlso Data.B01.Photos IsNot Nothing AndAlso Data.B01.Photos.Count > 0 Then
                _DataListBuui.Add("【 １ 】 基礎(構造)", Data.B01.Photos)
            End If

            If Data.B02 IsNot Nothing AndAlso Data.B02.Photos IsNot Nothing AndAlso Data.B02.Photos.Count > 0 Then
                _DataListBuui.Add("【 ２ 】 土台・床組(構造)", Data.B02.Photos)
            End If

            If Data.B03 IsNot Nothing AndAlso Data.B03.Photos IsNot Nothing AndAlso Data.B03.Photos.Count > 0 Then
                _DataListBuui.Add("【 ３ 】 床(構造)", Data.B03.Photos)
            End If

            If Data.B04 IsNot Nothing AndAlso Data.B04.Photos IsNot Nothing AndAlso Data.B04.Photos.Count > 0 Then
                _DataListBuui.Add("【 ４ 】 柱及び梁(構造)", Data.B04.Photos)
            End If

            If Data.B05 IsNot Nothing AndAlso Data.B05.Photos IsNot Nothing AndAlso Data.B05.Photos.Count > 0 Then
                _DataListBuui.Add("【 ５ 】 外壁及び軒裏(構造)", Data.B05.Photos)
            End If

            If Data.B06 IsNot Nothing AndAlso Data.B06.Photos IsNot Nothing AndAlso Data.B06.Photos.Count > 0 Then
                _DataListBuui.Add("【 ６ 】 バルコニー(構造)", Data.B06.Photos)
            End If

            If Data.B07 IsNot Nothing AndAlso Data.B07.Photos IsNot Nothing AndAlso Data.B07.Photos.Count > 0 Then
                _DataListBuui.Add("【 ７ 】 内壁(構造)", Data.B07.Photos)
            End If

            If Data.B08 IsNot Nothing AndAlso Data.B08.Photos IsNot Nothing AndAlso Data.B08.Photos.Count > 0 Then
                _DataListBuui.Add("【 ８ 】 天井(構造)", Data.B08.Photos)
            End If

            If Data.B09 IsNot Nothing AndAlso Data.B09.Photos IsNot Nothing AndAlso Data.B09.Photos.Count > 0 Then
                _DataListBuui.Add("【 ９ 】 小屋組(下屋部分を含む)(構造)", Data.B09.Photos)
            End If

            If Data.B10 IsNot Nothing AndAlso Data.B10.Photos IsNot Nothing AndAlso Data.B10.Photos.Count > 0 Then
                _DataListBuui.Add("【１０】 蟻害・腐朽等(構造)", Data.B10.Photos)
            End If

            If Data.B11 IsNot Nothing AndAlso Data.B11.Photos IsNot Nothing AndAlso Data.B11.Photos.Count > 0 Then
                _DataListBuui.Add("【１１】 鉄筋探査(構造)", Data.B11.Photos)
            End If

            If Data.B12 IsNot Nothing AndAlso Data.B12.Photos IsNot Nothing AndAlso Data.B12.Photos.Count > 0 Then
                _DataListBuui.Add("【１２】 コンクリート圧縮強度(構造)", Data.B12.Photos)
            End If

            If Data.B13 IsNot Nothing AndAlso Data.B13.Photos IsNot Nothing AndAlso Data.B13.Photos.Count > 0 Then
                _DataListBuui.Add("【１３】 外壁(雨水)", Data.B13.Photos)
            End If

            If Data.B14 IsNot Nothing AndAlso Data.B14.Photos IsNot Nothing AndAlso Data.B14.Photos.Count > 0 Then
                _DataListBuui.Add("【１４】 軒裏(雨水)", Data.B14.Photos)
            End If

            If Data.B15 IsNot Nothing AndAlso Data.B15.Photos IsNot Nothing AndAlso Data.B15.Photos.Count > 0 Then
                _DataListBuui.Add("【１５】 バルコニー(及び共用廊下)(雨水)", Data.B15.Photos)
            End If

            If Data.B16 IsNot Nothing AndAlso Data.B16.Photos IsNot Nothing AndAlso Data.B16.Photos.Count > 0 Then
                _DataListBuui.Add("【１６】 内壁(雨水)", Data.B16.Photos)
            End If

            If Data.B17 IsNot Nothing AndAlso Data.B17.Photos IsNot Nothing AndAlso Data.B17.Photos.Count > 0 Then
                _DataListBuui.Add("【１７】 天井(雨水)", Data.B17.Photos)
            End If

            If Data.B18 IsNot Nothing AndAlso Data.B18.Photos IsNot Nothing AndAlso Data.B18.Photos.Count > 0 Then
                _DataListBuui.Add("【１８】 小屋組(雨水)", Data.B18.Photos)
            End If

            If Data.B19 IsNot Nothing AndAlso Data.B19.Photos IsNot Nothing AndAlso Data.B19.Photos.Count > 0 Then
                _DataListBuui.Add("【１９】 屋根(雨水)", Data.B19.Photos)
            End If

            If Data.B20 IsNot Nothing AndAlso Data.B20.Photos IsNot Nothing AndAlso Data.B20.Photos.Count > 0 Then
                _DataListBuui.Add("【２０】 耐震性に関する書類の確認", Data.B20.Photos)
            End If

            If Data.B21 IsNot Nothing AndAlso Data.B21.Photos IsNot Nothing AndAlso Data.B21.Photos.Count > 0 Then
                ' B21 to B23 get photo sections here even though neither summary sheet reads those
                ' sections.
                _DataListBuui.Add("【２１】 調査時の状況", Data.B21.Photos)
            End If

            If Data.B22 IsNot Nothing AndAlso Data.B22.Photos IsNot Nothing AndAlso Data.B22.Photos.Count > 0 Then
                _DataListBuui.Add("【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】", Data.B22.Photos)
            End If

            If Data.B23 IsNot Nothing AndAlso Data.B23.Photos IsNot Nothing AndAlso Data.B23.Photos.Count > 0 Then
                _DataListBuui.Add("【２３】 オプション給排水設備・電気設備・ガス設備", Data.B23.Photos)
            End If

            ' ここから、写真シートをコピーして写真データを埋め込む。
            If _DataListBuui.Count > 0 Then
                ' One copied sheet is produced per section. Photos beyond what fits on a printed
                ' page are not split onto another sheet; the rows simply continue down the same
                ' sheet.
                For Each _dataList In _DataListBuui

                    _sheetCount = _sheetCount + 1

                    ' Each section gets its own copy of the template photo sheet, inserted at the
                    ' next index after the previous copy. With the template at index t, the k-th
                    ' section lands at t + k and is named 現況写真k. The names 現況写真1, 現況写真2 and so on
                    ' stay distinct from the template's own name 現況写真.
                    Creator.CopySheet(_PhotoSheet, _
                                      _sheetCount, _
                                      "現況写真" & (_sheetCount - _PhotoSheet).ToString)
                    ' All following Pos and RowCopy calls write to the copy just made. The
                    ' template stays unchanged until it is deleted at the end.
                    Creator.SheetNo = _sheetCount

                    ' Counts the groups of three photos in this section, rounded up. 5 photos give
                    ' Ceiling(5 / 3) = 2, 3 photos give 1, and 1 photo gives 1. Count is at least
                    ' 1 here because only non-empty lists were added to the dictionary.
                    _BuPhotoRows_All = CType(Math.Ceiling(_dataList.Value.Count / _BuPhotoColumnsCountPerPage), Integer)

                    ' This is the row just past the last formatted photo row. With _Row = 3 and 5
                    ' photos: 3 + 3 × 2 = 9, so rows 3 to 8 are formatted (six rows) and the
                    ' photos fill rows 3 to 7. The formatted block is the photo count rounded up
                    ' to a multiple of three.
                    _totalRow = _Row + (_BuPhotoColumnsCountPerPage * _BuPhotoRows_All)


                    ' Copies the copied sheet's first photo row (row _Row) onto each following
                    ' row, so every photo row gets the same height, borders and merges as the
                    ' template row. A section has at least one photo, so _totalRow is at least 6
                    ' and rows 4 and 5 are always copied.
                    For i = _Row + 1 To _totalRow - 1
                        ' Example: with 2 photos, Ceiling(2 / 3) = 1, so _totalRow is 6 and i runs
                        ' over 4 and 5. Rows 3 to 5 are formatted, and the photos use rows 3 and
                        ' 4.
                        Creator.RowCopy(_Row, i)

                    Next


                    ' The section title, which is the dictionary key, is written to the cell at
                    ' column 0, row 2 of the copied sheet, above the first photo row.
                    Creator.Pos(0, 2).Str = _dataList.Key

                    ' These counters are reset for each section. _PhotoIndex holds
                    ' the index of the current photo within the section and therefore its row
                    ' offset from _Row. _tmpWidth holds the drawn width chosen
                    ' below.
                    _PhotoIndex = 0
                    _tmpWidth = 0
                    _tmpHeight = 0

                    ' Photos are placed in the order of the section's list, one row each.
                    For Each _photo In _dataList.Value

                        ' Column 0 of each photo row shows a 1-based sequence number. The first
                        ' photo of a section is numbered 1 and sits on row _Row, the next one is 2
                        ' on row _Row + 1, and so on. The counter is reset per section, so
                        ' numbering restarts on every copied sheet.
                        Creator.Pos(0, _Row + _PhotoIndex).Str = _PhotoIndex + 1
                        ' Each photo is re-encoded to a low-quality JPEG next to the original, and
                        ' that thumbnail, not the original file, is what gets embedded. The path
                        ' passed in is the trimmed building-name folder plus the stored file name.
                        _thumb = PhotoWeightSaving(PhotoFolder & _photo.FileName)
                        ' A photo missing from the folder gets no thumbnail; its box stays empty,
                        ' and its number and comment are still written.
                        If _thumb <> String.Empty Then
                            ' The thumbnail's bytes are read into memory first. The file on disk
                            ' is therefore not held open while the Bitmap is in use, and a later
                            ' run can overwrite it.
                            Dim _buPicture As New System.Drawing.Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(_thumb)))
                            ' Chooses the drawn width. The photo is first scaled to width 96, and if
                            ' that makes it taller than 72 it is drawn 71 wide instead. A 4000 × 3000
                            ' photo gives 3000 × 96 / 4000 = 72, which is not above 72, so the width
                            ' stays 96. A 3000 × 4000 photo gives 128, so the width becomes 71.
                            If _buPicture.Height * (96 / _buPicture.Width) > 72 Then
                                _tmpWidth = 71
                            Else
                                _tmpWidth = 96
                            End If
                            ' The height keeps the aspect ratio at the chosen width. 4000 × 3000 at
                            ' width 96 gives 72. 3000 × 4000 at width 71 gives 4000 × 71 / 3000 =
                            ' 94.67, which CInt rounds to 95. CInt rounds exact halves to the even
                            ' integer, so 72.5 would become 72.
                            _tmpHeight = CInt(_buPicture.Height * (_tmpWidth / _buPicture.Width))

                            ' The two offsets are (100 − width) / 2 and (75 − height) / 2, which
                            ' center the drawn image in a 100 × 75 box at column 1 of the photo's row.
                            ' For a 96 × 72 image they are 2 and 1.5. To change the box size, change
                            ' 100 and 75 here together with 96 and 72 in the test above.
                            Creator.Pos(1, _Row + _PhotoIndex).Drawing.AddImage(_buPicture, _
                                                                               (100 - _tmpWidth) / 2, _
                                                                               (75 - _tmpHeight) / 2, _
                                                                               0, 0, _
                                                                               _tmpWidth, _
                                                                               _tmpHeight)
                            ' AddImage has copied the pixels, so the Bitmap is released here.
                            _buPicture.Dispose()
                        End If
                        ' The comment cell holds the recorded data comment, a line break, and then
                        ' the typed-in comment. When one of them is empty, the cell still contains
                        ' the line break.
                        Creator.Pos(2, _
                                    _Row + _PhotoIndex).Str = _photo.DataComment & _
                                                               vbNewLine & _
                                                               _photo.InputComment

                        ' Advancing the index moves the next photo's number, image and comment one
                        ' row down.
                        _PhotoIndex = _PhotoIndex + 1
                    Next

                Next

                ' The template sheet is deleted only after at least one section produced a copy.
                ' Deleting it moves every copy down one index, so the first copy takes the
                ' template's former position. When no section has photos, this block is skipped
                ' and the template sheet 現況写真 stays in the workbook as it was.
                Creator.DeleteSheet(_PhotoSheet, 1)
            End If



            ' This line is reached after every section has been filled and the template deleted,
            ' or straight away when no section has photos.
            Response = True

        Catch ex As Exception

            ' Unlike the other sheet methods, a failure here is shown to the user in a modal
            ' message box with the exception text before False is returned. Sheets already copied
            ' and filled stay in the workbook, and the template sheet is not deleted when the
            ' exception came before DeleteSheet.
            Dim Msg As String = "写真台帳作成中に例外が発生しました。" & vbCrLf

            ' Only ex.Message is appended after the fixed heading and its line break; the
            ' exception type and stack are not shown.
            Msg = Msg & ex.Message

            ' MsgBox waits until the user closes it, so neither this method nor Create returns
            ' before then.
            MsgBox(Msg)

            Response = False
        End Try

        Return Response

    End Function
    ''' <summary>
    ''' Re-encodes the image at pPath as a JPEG at quality 20 and saves it in the same folder under
    ''' the name thum_ plus the original file name. For example, ...\IMG1.jpg becomes
    ''' ...\thum_IMG1.jpg. The original extension is kept whatever the source format was. The pixel
    ''' dimensions are not changed; the file gets smaller only through compression. The function
    ''' returns the new path, or an empty string when pPath does not exist.
    ''' </summary>
    Private Function PhotoWeightSaving(ByVal pPath As String) As String
        ' Response stays empty only on the missing-file path. Otherwise it becomes the thumbnail
        ' path built below.
        Dim Response As String = String.Empty
        Dim bmp As System.Drawing.Bitmap
        Dim bmpdir As String = String.Empty
        Dim bmpname As String = String.Empty

        ' A missing source file returns an empty string without writing anything. The caller
        ' then leaves the photo's box empty.
        If Not System.IO.File.Exists(pPath) Then
            Response = String.Empty
            Return Response
        Else
            ' A file that exists but cannot be decoded as an image makes the Bitmap constructor
            ' throw here. Nothing in this method catches that, so it reaches the Try in 現況写真 and
            ' ends that method with the message box.
            bmp = New System.Drawing.Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(pPath)))
            ' The directory and the file name are split here and joined again below with thum_ in
            ' front of the name.
            bmpdir = System.IO.Path.GetDirectoryName(pPath)
            bmpname = System.IO.Path.GetFileName(pPath)
        End If
        ' Quality is declared Long so that the EncoderParameter(Encoder, Long) overload is used,
        ' which is the value type GDI+ takes for Encoder.Quality (0 to 100). Lower values give
        ' smaller, coarser files.
        Dim Quality As Long = 20

        'JPEGエンコーダと、設定可能なパラメータのコレクションを取得する
        Dim jinfo As System.Drawing.Imaging.ImageCodecInfo = Nothing

        ' Searches the installed GDI+ encoders for the one whose FormatID equals the JPEG format
        ' GUID. The loop stops at the first match.
        For Each enc As System.Drawing.Imaging.ImageCodecInfo In _
            System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders

            If enc.FormatID = System.Drawing.Imaging.ImageFormat.Jpeg.Guid Then
                jinfo = enc
                Exit For
            End If
        Next

        'パラメータオブジェクトを作成する
        Dim p1 As New System.Drawing.Imaging.EncoderParameter( _
           System.Drawing.Imaging.Encoder.Quality, Quality)
        ' The collection holds exactly one parameter, the quality, in slot 0.
        Dim parms As New System.Drawing.Imaging.EncoderParameters(1)

        'Qualityプロパティの設定値を作成し、パラメータオブジェクトに追加する
        parms.Param(0) = p1

        'JPEGで保存する
        Response = bmpdir & "\thum_" & bmpname
        ' Writes the thumbnail, replacing a thum_ file of the same name left from an earlier run.
        Using fs As New IO.FileStream(Response, IO.FileMode.Create)
            ' The image is written through the JPEG encoder found above, with the single quality
            ' parameter, whatever the source format. A source named IMG.png therefore produces
            ' JPEG data in thum_IMG.png.
            bmp.Save(fs, jinfo, parms)
        End Using
        ' The source Bitmap is released after the Using block has closed the output stream.
        bmp.Dispose()

        ' 現況写真 reads the returned path back with File.ReadAllBytes right after this function
        ' returns.
        Return Response
    End Function
End Class
