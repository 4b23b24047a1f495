''' <summary>
''' Plain record: a result, two checks with two string details each, a location only for Check1,
''' photos and remarks.
''' </summary>
Public Class A17
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a As String
    Public Check1_b As String
    Public Check1_loc As String
    Public Check2 As Integer
    Public Check2_a As String
    Public Check2_b As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
