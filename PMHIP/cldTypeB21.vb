''' <summary>
''' Copies one inspection section between this form's controls and the B21 record of an Inspection.
''' Save builds a new record from the radio buttons and text boxes and replaces pData.B21. Read
''' pushes a stored record back into the controls and does nothing when there is no record. Both use
''' the same numeric codes, so they must change together.
''' </summary>
Public Class cldTypeB21
    Inherits cldBase

    Sub New()
        MyBase.New(clsConst.InputType.B, "【２１】 調査時の状況")

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call AddEvent()
    End Sub

    '保存
    Public Overrides Sub Save(pData As Inspection)
        Dim work As New B21
        With work
            ' Select Case True takes the first checked button, and none checked gives 0.
            Select Case True
                Case Result1.Checked : .Result = 1      '有り
                Case Result2.Checked : .Result = 2      '無し
                Case Result3.Checked : .Result = 3      '調査できなかった
                Case Result4.Checked : .Result = 4      '対象部位なし
                Case Else : .Result = 0
            End Select


            Select Case True
                Case Check1_1.Checked : .Check1 = 1     '無し
                ' The detail text boxes are stored only under code 2, so text typed while another
                ' option is checked is not saved.
                Case Check1_2.Checked : .Check1 = 2     '有り
                    .Check1_a1 = Check1_a1.Text         'a1
                    .Check1_a2 = Check1_a2.Text         'a2
                    .Check1_b1 = Check1_b1.Text         'b1
                    .Check1_b2 = Check1_b2.Text         'b2
                Case Else : .Check1 = 0
            End Select

            Select Case True
                Case Check2_1.Checked : .Check2 = 1     '無し
                Case Check2_2.Checked : .Check2 = 2     '有り
                    .Check2_a1 = Check2_a1.Text         'a1
                    .Check2_a2 = Check2_a2.Text         'a2
                Case Else : .Check2 = 0
            End Select

            ' Photos are not edited on this form, so they are carried over from the old record;
            ' without this, saving would drop them.
            If Not pData.B21 Is Nothing Then
                .Photos = pData.B21.Photos
            End If
            .Bikou = Bikou.Text
        End With

        ' The whole record is replaced, not updated field by field.
        pData.B21 = work

    End Sub

    '読込
    Public Overrides Sub Read(pData As Inspection)
        If pData Is Nothing OrElse pData.B21 Is Nothing Then Return

        Dim work As B21 = pData.B21
        With work
            '結果
            Select Case .Result
                Case 1 : Result1.Checked = True     '有り
                Case 2 : Result2.Checked = True     '無し
                Case 3 : Result3.Checked = True     '調査できなかった
                Case 4 : Result4.Checked = True     '対象部位なし
            End Select

            Select Case .Check1                     '1
                Case 1 : Check1_1.Checked = True    '無し
                Case 2 : Check1_2.Checked = True    '有り
                    Check1_a1.Text = .Check1_a1     'a1
                    Check1_a2.Text = .Check1_a2     'a2
                    Check1_b1.Text = .Check1_b1     'b1
                    Check1_b2.Text = .Check1_b2     'b2
            End Select

            Select Case .Check2                     '2
                Case 1 : Check2_1.Checked = True    '無し
                Case 2 : Check2_2.Checked = True    '有り
                    Check2_a1.Text = .Check2_a1     'a1
                    Check2_a2.Text = .Check2_a2     'a2
            End Select

            Bikou.Text = .Bikou                     '備考

        End With
    End Sub

End Class
