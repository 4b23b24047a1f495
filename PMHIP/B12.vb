''' <summary>
''' Plain record: a result, Check1 without details, and two checks each with a location and one
''' detail, plus photos and remarks.
''' </summary>
Public Class B12
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check2 As Integer
    Public Check2_loc As String '場所
    Public Check2_a As String 'a)はく落し
    Public Check3 As Integer
    Public Check3_loc As String '場所
    Public Check3_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
