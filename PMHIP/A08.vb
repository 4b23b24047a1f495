''' <summary>
''' Plain record of one section: a result, three checks with no details, then Check4 through
''' Check11, each paired with a location string (_loc) and a detail string (_a), plus photos and
''' remarks.
''' </summary>
Public Class A08
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check2 As Integer '仕上げとして塗装が施されているものについて気温と湿度との関係が劣化に影響しやすいにもかかわらず、適切に気温、湿度の管理がなされていないことがうかがえる状況
    Public Check3 As Integer '該当する部屋を使用禁止
    Public Check4 As Integer '発覚した場合、不具合を伝達
    ''' <summary>
    ''' Each _loc and _a pair belongs to the check with the same number, but nothing in the class
    ''' ties them together, so callers keep them consistent.
    ''' </summary>
    Public Check4_loc As String
    Public Check4_a As String
    Public Check5 As Integer
    Public Check5_loc As String
    Public Check5_a As String
    Public Check6 As Integer
    Public Check6_loc As String
    Public Check6_a As String
    Public Check7 As Integer
    Public Check7_loc As String
    Public Check7_a As String
    Public Check8 As Integer
    Public Check8_loc As String
    Public Check8_a As String
    Public Check9 As Integer
    Public Check9_loc As String
    Public Check9_a As String
    Public Check10 As Integer
    Public Check10_loc As String
    Public Check10_a As String
    Public Check11 As Integer
    Public Check11_loc As String
    Public Check11_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
