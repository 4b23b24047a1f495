''' <summary>
''' Plain record of one section: a result, three checks with details, photos and remarks.
''' </summary>
Public Class A07
#Region "フィールド"
    Public Result As Integer 'スラブ（小梁を含む）
    Public Check1 As Integer '確認してはく離があると判断されるコンクリートが浮いている部分やモルタルが浮いている部分は、打診すること
    Public Check1_a As String 'コンクリートが浮いている範囲やモルタルが浮いている範囲
    ''' <summary>
    ''' These are integers, so a percentage here is held only in whole numbers.
    ''' </summary>
    Public Check1_b As Integer '%部分
    Public Check1_c As Integer '%以下
    Public Check2 As Integer '構造耐力上主要な部分で漏水等によりコンクリートが劣化し、ひび割れ、はく離及び鉄筋の露出が生じている場合
    Public Check2_a As String
    Public Check3 As Integer
    Public Check3_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
