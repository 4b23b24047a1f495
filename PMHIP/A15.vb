''' <summary>
''' Plain record: a result, two checks with paired string details (_a1/_a2, and also _b1/_b2 for
''' Check1), photos and remarks.
''' </summary>
Public Class A15
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a1 As String
    Public Check1_a2 As String
    Public Check1_b1 As String
    Public Check1_b2 As String
    Public Check2 As Integer
    Public Check2_a1 As String
    Public Check2_a2 As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
