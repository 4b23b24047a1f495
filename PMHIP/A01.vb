''' <summary>
''' Plain record of one inspection section's answers: check values, their details, photos and
''' remarks, all public fields with no validation.
''' </summary>
Public Class A01
#Region "フィールド"
    Public Result As Integer '上屋・基礎
    Public Check1 As Integer '上屋・基礎_目視により調査可能であった部分について基礎の仕上げの劣化及び損傷を確認。
    Public Check2 As Integer '上屋・基礎_手の届く範囲において、基礎の仕上げの浮き及びはく離の有無について確認。
    Public Check2_a As String '手の届く範囲において、基礎の仕上げの浮き及びはく離の有無について確認。
    Public Check2_b As String
    Public Check3 As Integer
    Public Check3_a As String
    Public Check3_b As String
    Public Check4 As Integer
    Public Check4_a As String
    ''' <summary>
    ''' Unlike their string siblings, Check4_b and Check4_c are integers, so an unset one reads as
    ''' 0.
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
