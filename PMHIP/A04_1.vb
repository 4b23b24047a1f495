''' <summary>
''' Plain record of one section's answers: a result, six checks, their string details, photos and
''' remarks; Check1 has no detail field.
''' </summary>
Public Class A04_1
#Region "フィールド"
    Public Result As Integer '上屋・躯体
    Public Check1 As Integer '古い鉄筋コンクリート
    Public Check2 As Integer '手の届く範囲内において、鉄筋コンクリート造の外壁全体についてひび割れ及びひび割れから生じ得ると考えられる欠落の有無について確認。
    Public Check2_a As String '外壁一般
    Public Check2_b As String
    Public Check3 As Integer '浴室及び手洗所等の水洗に供する部分の耐水性能の劣化及び防水層の劣化及び損傷の有無について確認。
    Public Check3_a As String
    Public Check3_b As String
    Public Check4 As Integer
    Public Check4_a As String
    ''' <summary>
    ''' Check4_b and Check4_c are integers, so they start at 0 and cannot hold text.
    ''' </summary>
    Public Check4_b As Integer
    Public Check4_c As Integer
    Public Check5 As Integer
    Public Check5_a As String
    Public Check6 As Integer
    Public Check6_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
