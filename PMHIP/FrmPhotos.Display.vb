' Prepares the photo form when it loads. The caller sets the properties first, and Display reads
' them to build the part combo box and then the photo grid. The input type decides which list of
' part labels is offered. The stored part text is then selected without raising the combo's change
' event. Last, the grid is prepared before CreateSelInsp and CreatePhotoList fill it from the part
' and inspection values, so Type, Bui and Insp need to be set before the form is first shown.
Imports PM_HIP.clsConst

Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

    '--------------------
    '  プロパティ
    '--------------------
    Public Property Type
        Get
            Return _Type
        End Get
        Set(value)
            ' The value is untyped, so CInt converts it to an integer on assignment. A value that
            ' cannot be converted to an integer raises an error here rather than later in Display.
            _Type = CInt(value)
        End Set
    End Property

    Public Property Data
        Get
            Return _Data
        End Get
        Set(value)
            _Data = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the selected part. Display writes it into the combo box's text and also passes it to
    ''' CreatePhotoList.
    ''' </summary>
    Public Property Bui
        Get
            Return _Bui
        End Get
        Set(value)
            _Bui = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the inspection item, which Display passes with Bui to CreatePhotoList to pick which
    ''' photos are listed.
    ''' </summary>
    Public Property Insp
        Get
            Return _Insp
        End Get
        Set(value)
            _Insp = value
        End Set
    End Property

    Public Property Path
        Get
            Return _path
        End Get
        Set(value)
            _path = value
        End Set
    End Property

    Public Property tgFrmList
        Get
            Return _tgFrmList
        End Get
        Set(value)
            _tgFrmList = value
        End Set
    End Property


    Private Sub FrmPhotos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' All screen setup happens once here, after the caller has set the properties on the new
        ' form.
        Display()
    End Sub

    '------------------------------------------------------------------------------
    '   画面を表示する
    '------------------------------------------------------------------------------
    Sub Display()

        ' Creates a configuration object within this method.
        Dim clsConfig As New clsConfig

        '部位検索コンボボックス(cmbSelBui)項目のクリア
        cmbSelBui.Items.Clear()

        'グリッドビューのクリア
        GrdvPhoto.Rows.Clear()

        ' Each case adds its own fixed label list. A type matching neither A nor B leaves the
        ' combo box empty while the grid is still filled.
        Select Case _Type

            '2015/6/16　表示名称変更対応
            Case InputType.A    'A 戸建て住宅

                ' For the part to show as selected, Bui should equal one of these label strings
                ' exactly, since the match is made on the combo's text.
                cmbSelBui.Items.Add("基本情報")                                 '基本情報（敷地等調査）
                cmbSelBui.Items.Add("【 １ 】 基礎(構造)")                       '基礎(構造) 
                cmbSelBui.Items.Add("【 ２ 】 床(構造)")                        '床(構造) 
                cmbSelBui.Items.Add("【 ３ 】 柱及び梁(構造)")                  '柱及び梁(構造) 
                cmbSelBui.Items.Add("【 ４ 】 外壁１(構造)")                    '外壁(構造)
                cmbSelBui.Items.Add("【 ４ 】 外壁２(構造)")                    '外壁(構造)
                cmbSelBui.Items.Add("【 ５ 】 バルコニー(及び共用廊下)(構造)")  'バルコニー(及び共用廊下) 
                cmbSelBui.Items.Add("【 ６ 】 内壁(構造)")                      '内壁(構造) 
                cmbSelBui.Items.Add("【 ７ 】 天井(構造)")                      '天井(構造) 
                cmbSelBui.Items.Add("【 ９ 】 鉄筋探査(構造)")                  '鉄筋探査 
                cmbSelBui.Items.Add("【 ８ 】 コンクリート圧縮強度(構造)")      'コンクリート圧縮強度 
                cmbSelBui.Items.Add("【１０】 外壁(雨水)")                      '外壁(雨水) 
                cmbSelBui.Items.Add("【１１】 内壁(雨水)")                      '内壁(雨水) 
                cmbSelBui.Items.Add("【１２】 天井(雨水)")                      '天井(雨水)
                cmbSelBui.Items.Add("【１３】 屋根(雨水)")                      '屋根(雨水)
                cmbSelBui.Items.Add("【１５】 調査時の状況")                    '調査時の状況 
                cmbSelBui.Items.Add("【１６】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】")                    'オプション設備配
                cmbSelBui.Items.Add("【１７】 オプション給排水設備・電気設備・ガス設備")                    'オプション給排水設

            Case InputType.B    'B 共同住宅

                ' The shared-housing list is longer than the detached-house one and numbers the
                ' same kinds of parts differently. The same Bui text can therefore mean a
                ' different position in each list.
                cmbSelBui.Items.Add("基本情報")                                     '基本情報（敷地等調査）
                cmbSelBui.Items.Add("【 １ 】 基礎(構造)")                           '基礎(構造) 
                cmbSelBui.Items.Add("【 ２ 】 土台・床組(構造)")                    '土台・床組(構造) 
                cmbSelBui.Items.Add("【 ３ 】 床(構造)")                            '床(構造) 
                cmbSelBui.Items.Add("【 ４ 】 柱及び梁(構造)")                      '柱及び梁(構造) 
                cmbSelBui.Items.Add("【 ５ 】 外壁及び軒裏(構造)")                  '外壁及び軒裏(構造)
                cmbSelBui.Items.Add("【 ６ 】 バルコニー(構造)")                    'バルコニー(構造) 
                cmbSelBui.Items.Add("【 ７ 】 内壁(構造)")                          '内壁
                cmbSelBui.Items.Add("【 ８ 】 天井(構造)")                          '天井(構造) 
                cmbSelBui.Items.Add("【 ９ 】 小屋組(下屋部分を含む)(構造)")        '小屋組(下屋部分を含む)(構造)
                cmbSelBui.Items.Add("【１０】 蟻害・腐朽等(構造)")                  '蟻害・腐朽等
                cmbSelBui.Items.Add("【１１】 鉄筋探査(構造)")                      '鉄筋探査
                cmbSelBui.Items.Add("【１２】 コンクリート圧縮強度(構造)")          'コンクリート圧縮強度
                cmbSelBui.Items.Add("【１３】 外壁(雨水)")                          '外壁(雨水)
                cmbSelBui.Items.Add("【１４】 軒裏(雨水)")                          '軒裏(雨水)
                cmbSelBui.Items.Add("【１５】 バルコニー(及び共用廊下)(雨水)")      'バルコニー(及び共用廊下)(雨水)
                cmbSelBui.Items.Add("【１６】 内壁(雨水)")                          '内壁(雨水)
                cmbSelBui.Items.Add("【１７】 天井(雨水)")                          '天井(雨水)
                cmbSelBui.Items.Add("【１８】 小屋組(雨水)")                        '小屋組(雨水)
                cmbSelBui.Items.Add("【１９】 屋根(雨水)")                          '屋根(雨水)
                cmbSelBui.Items.Add("【２１】 調査時の状況")
                cmbSelBui.Items.Add("【２２】 オプション設備配管【給水・給湯管】【排水管】【換気ダクト】")
                cmbSelBui.Items.Add("【２３】 オプション給排水設備・電気設備・ガス設備")

        End Select

        '部位検索コンボボックス(cmbSelBui)の選択
        RemoveHandler cmbSelBui.SelectedValueChanged, AddressOf cmbSelBui_SelectedValueChanged
        ' The change handler is detached around this assignment so that the selection made in code
        ' does not run cmbSelBui_SelectedValueChanged. Only a user's later choice runs it.
        cmbSelBui.Text = _Bui
        AddHandler cmbSelBui.SelectedValueChanged, AddressOf cmbSelBui_SelectedValueChanged

        'グリッドビューの自動生成
        GrdvPhoto.AutoGenerateColumns = False
        ' This is set before any rows are added, so every photo row created by CreatePhotoList is
        ' 200 pixels tall.
        GrdvPhoto.RowTemplate.Height = 200

        '選択された建物の部位と検査箇所にて写真リストの表示
        Call CreateSelInsp()
        ' Runs after CreateSelInsp, with the same part and inspection values that the caller
        ' supplied through the properties.
        Call CreatePhotoList(Bui, Insp)

    End Sub


End Class
