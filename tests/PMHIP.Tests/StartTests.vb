Imports Activation
Imports Microsoft.Win32
Imports PM_HIP

Public Class StartTests

    ' The licence tests use their own program name, so the user's stored PM-HIP key is not touched.
    Private Const TestProgram As String = "PMHIP.Tests"

    ''' <summary>
    ''' Deletes this program's registry tree; False means a missing key raises no error. xUnit makes
    ''' a new class instance for each test, so every test starts with no stored key.
    ''' </summary>
    Public Sub New()
        Registry.CurrentUser.DeleteSubKeyTree("Software\SELVENEX\" & TestProgram, False)
    End Sub

    <Fact>
    Public Sub TrialKeyIsAcceptedWithItsDaysLeftAndStored()
        Dim frm As New frmActivation(TestProgram)
        frm.Show()
        ' Messages raised by the clicks are checked through closer.Closed, a collection of texts
        ' searched with Contains.
        Using closer As New ModalCloser(frm)
            frm.btnTrial.PerformClick()
            Assert.NotEqual("", frm.txtLicKey.Text)
            ' Submit needs a key in the box, which the trial button fills, as the assert above
            ' checks.
            frm.btnSubmit.PerformClick()
            Assert.True(frm.Status)
            Assert.Contains(closer.Closed, Function(t) t.Contains("残り日数：7日"))
        End Using

        ' The next start finds the stored key and shows the days left again.
        Dim nextStart As New frmActivation(TestProgram)
        Using closer As New ModalCloser()
            Assert.True(nextStart.Authentication())
            Assert.Contains(closer.Closed, Function(t) t.Contains("期限付きのライセンスです"))
        End Using
    End Sub

    <Fact>
    Public Sub MistypedKeyIsRefusedAndTheFormStays()
        Dim frm As New frmActivation(TestProgram)
        frm.Show()
        ' Authentication returns False here because the constructor removed any stored key for
        ' this program name.
        Assert.False(frm.Authentication())
        frm.txtLicKey.Text = "abcdefgh"
        frm.btnSubmit.PerformClick()
        Assert.False(frm.Status)
        Assert.Equal("認証に失敗しました。", frm.lblMessage1.Text)
        Assert.True(frm.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TypeBPartScreenKeepsItsInputWhenPartsSwitch()
        Dim main As New FrmMain
        main.Show()
        main.rdoTypeB.Checked = True
        main.txtTatemonoName.Text = "テストビル"
        ' Type B is chosen first, so the list is expected to hold 23 part screens for that type.
        Assert.Equal(23, main.tgFrmList.Count)
        main.cmbBui.SelectedItem = "【２１】 調査時の状況"
        ' The screen is looked up by the same string the combo shows, and this one instance is
        ' checked across switches.
        Dim screen = CType(main.tgFrmList("【２１】 調査時の状況"), cldTypeB21)
        Assert.True(screen.Visible)

        ' The detail boxes take input only while 有り is chosen.
        Assert.False(screen.Check1_a1.Enabled)
        screen.Check1_2.Checked = True
        Assert.True(screen.Check1_a1.Enabled)
        screen.Check1_a1.Text = "北面"
        screen.Check1_b2.Text = "ひび割れ"

        ' Leaving the part hides the screen and writes its input to main.Data.B21. Ticking
        ' Check1_2 is stored as Check1 = 2.
        main.cmbBui.SelectedItem = "基本情報"
        Assert.False(screen.Visible)
        Assert.Equal(2, main.Data.B21.Check1)
        Assert.Equal("北面", main.Data.B21.Check1_a1)
        main.cmbBui.SelectedItem = "【２１】 調査時の状況"
        Assert.True(screen.Check1_2.Checked)
        Assert.Equal("ひび割れ", screen.Check1_b2.Text)
        Assert.Equal("テストビル", main.Data.Info.TatemonoName)
        main.Close()
    End Sub

    <Fact>
    Public Sub TypeAUsesItsOwnScreenAndTypeSwitchKeepsTheSurvey()
        Dim main As New FrmMain
        main.Show()
        main.rdoTypeA.Checked = True
        Dim screen = CType(main.tgFrmList("【１５】 調査時の状況"), cldTypeA15)
        Assert.Equal(clsConst.InputType.A, screen.Type)
        Assert.Equal("【１５】 調査時の状況", screen.Bui)
        Assert.IsType(Of cldBase)(main.tgFrmList("【 １ 】 基礎(構造)"))
        screen.Check2_2.Checked = True
        screen.Check2_a1.Text = "雨漏り"

        main.rdoTypeB.Checked = True
        Assert.Equal(clsConst.InputType.B, main.Data.Info.Construction)
        Assert.Equal("雨漏り", main.Data.A15.Check2_a1)
        main.rdoTypeA.Checked = True
        ' The screen is fetched again after the type switch, so its text must come back from
        ' main.Data.A15.
        Dim again = CType(main.tgFrmList("【１５】 調査時の状況"), cldTypeA15)
        Assert.Equal("雨漏り", again.Check2_a1.Text)
        main.Close()
    End Sub

End Class
