''' <summary>
''' Plain record: a result, Check1 without details, Check2 with a location and two details, Check3
''' with two details but no location, photos and remarks.
''' </summary>
Public Class B11
#Region "フィールド"
    Public Result As Integer 'ベランダ
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check2 As Integer
    Public Check2_loc As String '場所
    Public Check2_1a As String 'はく落
    Public Check2_2a As String 'ひび割れ
    Public Check3 As Integer 'チョーキング
    Public Check3_1a As String
    Public Check3_2a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
