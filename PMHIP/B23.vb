''' <summary>
''' Plain record: a result, Check1 with two details and a location, Check2 with two details and no
''' location, plus photos and remarks.
''' </summary>
Public Class B23
#Region "フィールド"
    Public Result As Integer '手すり壁、塀等
    Public Check1 As Integer 'コンクリート
    Public Check1_a As String 'ひび割れの幅が約1.0mm以上あるもの
    Public Check1_b As String 'うき及びはく離
    Public Check1_loc As String
    Public Check2 As Integer
    Public Check2_a As String 'a)傾斜、沈下、がたつき等の不安定な状況（詳しい調査及び改修をが必要と考えられる物件の場合）
    Public Check2_b As String 'iv)兼座等がない等、転倒の危険がある部分
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
