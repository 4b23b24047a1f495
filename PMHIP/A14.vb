''' <summary>
''' Plain record mixing integer checks with groups of independent Boolean flags; Check2, Check3,
''' Check5 and Check6 exist only as flag groups, while Check1, Check4 and Check7 are single
''' integers.
''' </summary>
Public Class A14
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    ''' <summary>
    ''' Each flag in a group is separate, so any number of sub-items may be set at once, including
    ''' none.
    ''' </summary>
    Public Check2_a As Boolean '　　　　　　　　　a)浴室及び手洗所等の水を使用する室（人が通常使用する階段室以外のもので当該建築物の通常使用時の用途にかんがみその使用上支障がある腐食が発生するおそれが特に高いものとして国土交通大臣が定める部分に限る。）
    Public Check2_i As Boolean '　　　　　　　　　ｉ）仕上げとして塗装が施されているもの
    Public Check2_u As Boolean
    Public Check2_e As Boolean
    Public Check2_o As Boolean
    Public Check3_a As Boolean
    Public Check3_i As Boolean
    Public Check3_u As Boolean
    Public Check3_e As Boolean
    Public Check3_o As Boolean
    Public Check4 As Integer
    Public Check5_a As Boolean
    Public Check5_i As Boolean
    Public Check5_u As Boolean
    Public Check5_e As Boolean
    Public Check5_o As Boolean
    Public Check5_ka As Boolean
    Public Check5_ki As Boolean
    Public Check5_ke As Boolean
    Public Check6_a As Boolean
    Public Check6_i As Boolean
    Public Check6_u As Boolean
    Public Check6_e As Boolean
    Public Check7 As Integer
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
