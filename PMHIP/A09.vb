''' <summary>
''' Plain record of one section: a result, Check1 without details, then Check2 through Check7, each
''' with a location and two detail strings (_1a and _2a), plus photos and remarks.
''' </summary>
Public Class A09
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check2 As Integer 'はく落または浮き上がり、著しいひび割れが発生
    ''' <summary>
    ''' The _loc, _1a and _2a strings start as Nothing and are set independently of the check's
    ''' integer value.
    ''' </summary>
    Public Check2_loc As String
    Public Check2_1a As String
    Public Check2_2a As String
    Public Check3 As Integer
    Public Check3_loc As String
    Public Check3_1a As String
    Public Check3_2a As String
    Public Check4 As Integer '踏み抜き
    Public Check4_loc As String
    Public Check4_1a As String
    Public Check4_2a As String
    Public Check5 As Integer 'はく離、傾き
    Public Check5_loc As String
    Public Check5_1a As String
    Public Check5_2a As String
    Public Check6 As Integer 'はがれ、浮き上がり
    Public Check6_loc As String
    Public Check6_1a As String
    Public Check6_2a As String
    Public Check7 As Integer
    Public Check7_loc As String
    Public Check7_1a As String
    Public Check7_2a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
