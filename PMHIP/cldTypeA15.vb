''' <summary>
''' Moves one survey-status section between this form's radio buttons and text boxes and the A15
''' record of an Inspection. Save builds a fresh A15 from the controls and replaces the stored one,
''' carrying over only its Photos; Read pushes a stored A15 back into the controls. Each choice
''' group is stored as a 1-based code, with 0 when no button is checked.
''' </summary>
Public Class cldTypeA15
    Public Sub New()
        ' Registers this section with the base form as input type A, with its caption.
        MyBase.New(clsConst.InputType.A, "【１５】 調査時の状況")
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.AddEvent()
    End Sub

    ''' <summary>
    ''' データ保存
    ''' </summary>
    Public Overrides Sub Save(ByVal pData As Inspection)
        Dim work As New A15
        ' Select Case True takes the first checked button in order, so Result3 checked gives
        ' Result = 3.
        Select Case True
            Case Result1.Checked
                work.Result = 1
            Case Result2.Checked
                work.Result = 2
            Case Result3.Checked
                work.Result = 3
            Case Result4.Checked
                work.Result = 4
            Case Else
                work.Result = 0
        End Select

        Select Case True
            Case Check1_1.Checked
                work.Check1 = 1
            Case Check1_2.Checked
                work.Check1 = 2
                ' The detail text boxes are saved only when the second option is chosen; otherwise
                ' those fields stay unset.
                work.Check1_a1 = Check1_a1.Text
                work.Check1_a2 = Check1_a2.Text
                work.Check1_b1 = Check1_b1.Text
                work.Check1_b2 = Check1_b2.Text
            Case Else
                work.Check1 = 0
        End Select
        Select Case True
            Case Check2_1.Checked
                work.Check2 = 1
            Case Check2_2.Checked
                work.Check2 = 2
                work.Check2_a1 = Check2_a1.Text
                work.Check2_a2 = Check2_a2.Text
            Case Else
                work.Check2 = 0
        End Select
        ''写真情報を引き継ぐ
        If pData.A15 IsNot Nothing Then work.Photos = pData.A15.Photos
        work.Bikou = Bikou.Text
        pData.A15 = work
    End Sub

    ''' <summary>
    ''' データ読込
    ''' </summary>
    Public Overrides Sub Read(ByVal pData As Inspection)
        ' Nothing to show leaves the controls as they are.
        If pData Is Nothing OrElse pData.A15 Is Nothing Then Return
        Dim work = pData.A15

        ' A code of 0 or outside 1 to 4 checks no button and leaves the current selection
        ' unchanged.
        Select Case work.Result
            Case 1 : Result1.Checked = True
            Case 2 : Result2.Checked = True
            Case 3 : Result3.Checked = True
            Case 4 : Result4.Checked = True
        End Select

        Select Case work.Check1
            Case 1 : Check1_1.Checked = True
            Case 2 : Check1_2.Checked = True
                Check1_a1.Text = work.Check1_a1
                Check1_a2.Text = work.Check1_a2
                Check1_b1.Text = work.Check1_b1
                Check1_b2.Text = work.Check1_b2
        End Select

        Select Case work.Check2
            Case 1 : Check2_1.Checked = True
            Case 2 : Check2_2.Checked = True
                Check2_a1.Text = work.Check2_a1
                Check2_a2.Text = work.Check2_a2
        End Select

        Bikou.Text = work.Bikou
    End Sub
End Class
