''' <summary>
''' Plain record of one section: a result, five checks each with one or two string details, photos
''' and remarks, with no behaviour.
''' </summary>
Public Class A04_2
#Region "フィールド"
    Public Result As Integer '上屋・躯体
    Public Check1 As Integer '手の届く範囲内において、等間隔に目地がなく、モルタル等がまったく充填されていない組積造を発見。
    Public Check1_a As String 'たて目地部分においてのモルタルのはく離（時間の経過に伴う建物の傾斜により生じたもの、モルタルの劣化により生じたもの等）
    Public Check1_b As String
    Public Check2 As Integer 'ブロック積造及びれんが積造においてモルタル（躯体と一体となっている仕上げモルタルを含む。）のはく離が発見。
    Public Check2_a As String 'ひび割れの程度が大きい場合、手の届く範囲内に劣化及び損傷が著しいと感じる部分があった場合
    Public Check2_b As String
    Public Check3 As Integer
    Public Check3_a As String
    Public Check4 As Integer
    Public Check4_a As String
    Public Check4_b As String
    Public Check5 As Integer
    Public Check5_a As String
    Public Photos As New List(Of Photo)
    ''' <summary>
    ''' Bikou starts as Nothing, not an empty string, because no constructor or initialiser sets it.
    ''' </summary>
    Public Bikou As String
#End Region
End Class
