''' <summary>
''' Plain record: a result, four checks of which only Check4 carries a detail, photos and remarks.
''' </summary>
Public Class A13
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check2 As Integer '積雪による被害の発生
    Public Check3 As Integer
    Public Check4 As Integer
    Public Check4_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
