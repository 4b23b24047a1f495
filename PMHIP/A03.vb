''' <summary>
''' Plain record of one section whose two checks each carry four parallel string details, _a1
''' through _a4, plus photos and remarks.
''' </summary>
Public Class A03
#Region "フィールド"
    Public Result As Integer '上屋・基礎
    Public Check1 As Integer '目視により調査可能であった部分について内外装及び設備機器等の劣化及び損傷を確認。
    Public Check1_a1 As String '調査可能な部分について確認し、内外装及び設備機器等の劣化及び損傷が著しいと判断された部位及び不明瞭と判断された部位について記載する。
    Public Check1_a2 As String
    Public Check1_a3 As String
    Public Check1_a4 As String
    Public Check2 As Integer '詳しく調査をすること及び維持保全が必要であると考えられる部位
    Public Check2_a1 As String
    Public Check2_a2 As String
    Public Check2_a3 As String
    Public Check2_a4 As String
    ''' <summary>
    ''' The list is created with each instance, so it starts empty rather than Nothing.
    ''' </summary>
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
