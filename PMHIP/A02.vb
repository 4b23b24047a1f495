''' <summary>
''' Plain record of one section: a result, two checks with string details, photos and remarks, with
''' no logic of its own.
''' </summary>
Public Class A02
#Region "フィールド"
    Public Result As Integer '上屋・基礎
    Public Check1 As Integer '上屋・基礎_目視により調査可能であった部分について基礎の仕上げの劣化及び損傷を確認。
    Public Check1_a1 As String '目視により調査可能であった部分において基礎の仕上げの劣化及び損傷を確認。
    Public Check1_a2 As String
    Public Check2 As Integer '手の届く範囲において、基礎の仕上げの浮き及びはく離の有無について確認。
    Public Check2_a As String
    Public Check2_b As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
