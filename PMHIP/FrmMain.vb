''' <summary>
''' メイン画面: タイプ、建物名称、部位を選び、その部位の入力画面を表示する
''' </summary>
Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Neither radio starts checked, so no part screens exist until the user picks a type.
    ''' </summary>
    Friend WithEvents rdoTypeA As New RadioButton With {.Text = "A 戸建て住宅", .Location = New Point(12, 12), .AutoSize = True}
    Friend WithEvents rdoTypeB As New RadioButton With {.Text = "B 共同住宅", .Location = New Point(140, 12), .AutoSize = True}
    Friend lblTatemonoName As New Label With {.Text = "建物名称", .Location = New Point(12, 44), .AutoSize = True}
    Friend WithEvents txtTatemonoName As New TextBox With {.Location = New Point(80, 40), .Width = 300}
    Friend WithEvents cmbBui As New ComboBox With {.Location = New Point(12, 72), .Width = 560, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnPhotos As New Button With {.Text = "写真台帳", .Location = New Point(400, 38), .Size = New Size(100, 26)}
    Friend WithEvents btnReport As New Button With {.Text = "報告書作成", .Location = New Point(506, 38), .Size = New Size(100, 26)}
    Friend WithEvents btnPreview As New Button With {.Text = "プレビュー", .Location = New Point(612, 38), .Size = New Size(100, 26)}
    Friend pnlScreen As New Panel With {.Location = New Point(0, 104), .Size = New Size(820, 540), .AutoScroll = True}

    ''' <summary>
    ''' Only the type radio handler sets this. Before that it holds the enum's default value.
    ''' </summary>
    Private _Type As clsConst.InputType
    Private _Data As New Inspection
    ''' <summary>
    ''' Maps each part label to its embedded screen. The combo items are added in the same order,
    ''' and FrmPhotos receives this dictionary too.
    ''' </summary>
    Private _tgFrmList As New Dictionary(Of String, Form)
    '報告書作成で書いた報告書ファイル
    Friend ReportFile As String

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
            ' Returns Nothing while the combo has no selection.
            Return CStr(cmbBui.SelectedItem)
        End Get
    End Property

    '入力画面の内容を調査データへ保存する
    Public Sub SaveAll()
        ' Every entry is created as a cldBase in the type handler, so this cast holds. Each screen
        ' writes into the shared _Data.
        For Each m As cldBase In _tgFrmList.Values
            m.Save(_Data)
        Next
    End Sub

    Private Sub rdoType_CheckedChanged(sender As Object, e As EventArgs) Handles rdoTypeA.CheckedChanged, rdoTypeB.CheckedChanged
        ' CheckedChanged fires for the radio turning off as well as the one turning on. Returning
        ' on the unchecked one makes the rebuild run once per switch.
        If Not CType(sender, RadioButton).Checked Then Return
        ' The old screens still exist at this point, so their input reaches _Data before they are
        ' disposed below.
        SaveAll()
        _Type = If(rdoTypeA.Checked, clsConst.InputType.A, clsConst.InputType.B)
        ' This is set before the new screens call Read, so they see the new type.
        _Data.Info.Construction = _Type

        '部位ごとの入力画面を作り直す
        For Each m As Form In _tgFrmList.Values
            m.Dispose()
        Next
        _tgFrmList.Clear()
        cmbBui.Items.Clear()
        ' Two labels get their own screen classes. Every other label gets a generic screen built
        ' from the type and the label.
        For Each bui As String In clsConst.BuiList(_Type)
            Dim m As cldBase
            Select Case bui
                Case "【１５】 調査時の状況" : m = New cldTypeA15
                Case "【２１】 調査時の状況" : m = New cldTypeB21
                Case Else : m = New cldBase(_Type, bui)
            End Select
            m.Read(_Data)
            ' A form must stop being top-level before it can be added to the panel as a child
            ' control.
            m.TopLevel = False
            m.FormBorderStyle = FormBorderStyle.None
            pnlScreen.Controls.Add(m)
            ' Add throws if BuiList repeats a label.
            _tgFrmList.Add(bui, m)
            cmbBui.Items.Add(bui)
        Next
        ' Setting the index raises SelectedIndexChanged, which shows the first screen. An empty
        ' BuiList makes index 0 invalid.
        cmbBui.SelectedIndex = 0
    End Sub

    Private Sub cmbBui_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBui.SelectedIndexChanged
        ' This saves every screen, not only the one being left.
        SaveAll()
        For Each m As Form In _tgFrmList.Values
            ' The lookup runs only inside the loop, so with an empty list a missing selection is
            ' never looked up.
            m.Visible = (m Is _tgFrmList(Bui))
        Next
    End Sub

    '写真台帳: 入力画面を保存してから、表示中の部位の写真台帳を開く
    Private Sub btnPhotos_Click(sender As Object, e As EventArgs) Handles btnPhotos.Click
        SaveAll()
        Dim frm As New FrmPhotos
        frm.Type = _Type
        frm.Data = _Data
        frm.Bui = Bui
        frm.Insp = 0
        frm.Path = BuildingFolder()
        frm.tgFrmList = _tgFrmList
        frm.ShowDialog(Me)
    End Sub

    '建物のフォルダ <SaveFolder>\SAVE\<建物名称> (写真と報告書を置く)
    Private Function BuildingFolder() As String
        ' The config is reloaded on each call. For example, save folder D:\Work and name " 本館 "
        ' give D:\Work\SAVE\本館.
        Return New clsConfig().Load.FolderInfo.SaveFolder & "\SAVE\" & Trim(_Data.Info.TatemonoName)
    End Function

    '報告書作成(タイプBのみ): テンプレートから <SaveFolder>\SAVE\<建物名称>\<建物名称>.xlsx を作る
    Private Sub btnReport_Click(sender As Object, e As EventArgs) Handles btnReport.Click
        If _Type <> clsConst.InputType.B Then
            MsgBox("報告書はタイプB(共同住宅)のみ作成できます。")
            Return
        End If
        ' Without this check, a blank name would put ".xlsx" directly in the SAVE folder.
        If Trim(_Data.Info.TatemonoName) = "" Then
            MsgBox("建物名称を入力してください。")
            Return
        End If
        SaveAll()
        Dim folder As String = BuildingFolder() & "\"
        ' CreateDirectory does nothing if the folder already exists.
        IO.Directory.CreateDirectory(folder)
        Dim file As String = folder & Trim(_Data.Info.TatemonoName) & ".xlsx"
        Dim creator As New JalvoRia.ExcelCreator.Creator
        creator.OpenBook(file, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Template", "TypeB.xlsx"))
        Dim ok As Boolean = New clsExcelTypeB(creator, file, _Data).Create()
        ' CloseBook runs whether Create succeeded or not.
        creator.CloseBook(True)
        ' This is recorded even after a failed Create, so Preview can still open that file.
        ReportFile = file
        MsgBox(If(ok, "報告書を作成しました。", "報告書の作成中にエラーがありました。") & vbCrLf & file)
    End Sub

    'プレビュー: 報告書作成で書いた報告書を PDF にしてプレビュー画面に表示する
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Only btnReport_Click sets ReportFile, so a report must be created first in this session.
        If String.IsNullOrEmpty(ReportFile) Then
            MsgBox("先に報告書を作成してください。")
            Return
        End If
        ' The PDF is written next to the report with the same base name.
        Dim pdf As String = IO.Path.ChangeExtension(ReportFile, ".pdf")
        Dim creator As New JalvoRia.ExcelCreator.Creator
        creator.OpenBook(ReportFile, ReportFile)
        creator.PdfOption.Title = IO.Path.GetFileNameWithoutExtension(ReportFile)
        creator.PdfOption.Quality = 150
        Dim result As JalvoRia.ExcelCreator.ErrorNo = creator.SavePdf(pdf)
        ' The book is closed before the result is checked, so it is closed even when the PDF
        ' fails.
        creator.CloseBook(False)
        If result <> JalvoRia.ExcelCreator.ErrorNo.Normal Then
            MsgBox("PDF を作成できませんでした。")
            Return
        End If
        Dim frm As New FrmPreview
        frm.pdf_file = pdf
        frm.ShowDialog(Me)
    End Sub

    Private Sub txtTatemonoName_TextChanged(sender As Object, e As EventArgs) Handles txtTatemonoName.TextChanged
        ' The name goes straight into _Data, so BuildingFolder sees the current text without a
        ' SaveAll.
        _Data.Info.TatemonoName = txtTatemonoName.Text
    End Sub

End Class
