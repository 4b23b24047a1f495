''' <summary>
''' Plain record: a result, five checks each with exactly one string detail, a photo list created
''' per instance, and remarks.
''' </summary>
Public Class A16
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a As String
    Public Check2 As Integer
    Public Check2_a As String
    Public Check3 As Integer
    Public Check3_a As String
    Public Check4 As Integer
    Public Check4_a As String
    Public Check5 As Integer
    Public Check5_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
