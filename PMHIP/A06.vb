''' <summary>
''' Plain record of one section: a result, five checks with string details, photos and remarks.
''' </summary>
Public Class A06
#Region "フィールド"
    Public Result As Integer '上屋・躯体
    Public Check1 As Integer '柱、梁及び床に構造耐力上主要な損傷、腐食、蟻害、木材の面積欠損等が認められる場合
    Public Check1_a As String
    Public Check1_b As String
    Public Check2 As Integer '構造耐力上主要な部分に著しい傷、腐食が認められるなど、構造耐力上その他重大な欠陥があると判断される場合
    Public Check2_a As String
    Public Check2_b As String
    Public Check3 As Integer 'たわみが認められる場合
    Public Check3_a As String
    ''' <summary>
    ''' Check3_b and Check3_c are integers, unlike the other details, so an unset value reads as 0.
    ''' </summary>
    Public Check3_b As Integer
    Public Check3_c As Integer
    Public Check4 As Integer
    Public Check4_a As String
    Public Check5 As Integer
    Public Check5_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
