''' <summary>
''' メイン画面: タイプ、建物名称、部位を選び、その部位の入力画面を表示する
''' </summary>
Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents rdoTypeA As New RadioButton With {.Text = "A 戸建て住宅", .Location = New Point(12, 12), .AutoSize = True}
    Friend WithEvents rdoTypeB As New RadioButton With {.Text = "B 共同住宅", .Location = New Point(140, 12), .AutoSize = True}
    Friend lblTatemonoName As New Label With {.Text = "建物名称", .Location = New Point(12, 44), .AutoSize = True}
    Friend WithEvents txtTatemonoName As New TextBox With {.Location = New Point(80, 40), .Width = 300}
    Friend WithEvents cmbBui As New ComboBox With {.Location = New Point(12, 72), .Width = 560, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnPhotos As New Button With {.Text = "写真台帳", .Location = New Point(400, 38), .Size = New Size(100, 26)}
    Friend WithEvents btnReport As New Button With {.Text = "報告書作成", .Location = New Point(506, 38), .Size = New Size(100, 26)}
    Friend WithEvents btnPreview As New Button With {.Text = "プレビュー", .Location = New Point(612, 38), .Size = New Size(100, 26)}
    Friend pnlScreen As New Panel With {.Location = New Point(0, 104), .Size = New Size(820, 540), .AutoScroll = True}

    Private _Type As clsConst.InputType
    Private _Data As New Inspection
    Private _tgFrmList As New Dictionary(Of String, Form)

    Public Sub New()
        Me.Text = "PM-HIP"
        Me.ClientSize = New Size(820, 644)
        Me.Controls.AddRange(New Control() {rdoTypeA, rdoTypeB, lblTatemonoName, txtTatemonoName, cmbBui, btnPhotos, btnReport, btnPreview, pnlScreen})
    End Sub

    Public ReadOnly Property Data As Inspection
        Get
            Return _Data
        End Get
    End Property

    Public ReadOnly Property tgFrmList As Dictionary(Of String, Form)
        Get
            Return _tgFrmList
        End Get
    End Property

    '表示中の部位
    Public ReadOnly Property Bui As String
        Get
            Return CStr(cmbBui.SelectedItem)
        End Get
    End Property

    '入力画面の内容を調査データへ保存する
    Public Sub SaveAll()
        For Each m As cldBase In _tgFrmList.Values
            m.Save(_Data)
        Next
    End Sub

    Private Sub rdoType_CheckedChanged(sender As Object, e As EventArgs) Handles rdoTypeA.CheckedChanged, rdoTypeB.CheckedChanged
        If Not CType(sender, RadioButton).Checked Then Return
        SaveAll()
        _Type = If(rdoTypeA.Checked, clsConst.InputType.A, clsConst.InputType.B)
        _Data.Info.Construction = _Type

        '部位ごとの入力画面を作り直す
        For Each m As Form In _tgFrmList.Values
            m.Dispose()
        Next
        _tgFrmList.Clear()
        cmbBui.Items.Clear()
        For Each bui As String In clsConst.BuiList(_Type)
            Dim m As cldBase
            Select Case bui
                Case "【１５】 調査時の状況" : m = New cldTypeA15
                Case "【２１】 調査時の状況" : m = New cldTypeB21
                Case Else : m = New cldBase(_Type, bui)
            End Select
            m.Read(_Data)
            m.TopLevel = False
            m.FormBorderStyle = FormBorderStyle.None
            pnlScreen.Controls.Add(m)
            _tgFrmList.Add(bui, m)
            cmbBui.Items.Add(bui)
        Next
        cmbBui.SelectedIndex = 0
    End Sub

    Private Sub cmbBui_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBui.SelectedIndexChanged
        SaveAll()
        For Each m As Form In _tgFrmList.Values
            m.Visible = (m Is _tgFrmList(Bui))
        Next
    End Sub

    Private Sub txtTatemonoName_TextChanged(sender As Object, e As EventArgs) Handles txtTatemonoName.TextChanged
        _Data.Info.TatemonoName = txtTatemonoName.Text
    End Sub

End Class
