''' <summary>
''' Plain record: a result, one check with one detail, photos and remarks.
''' </summary>
Public Class A11
#Region "フィールド"
    Public Result As Integer '内装__一般事項
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
