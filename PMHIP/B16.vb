''' <summary>
''' Plain record: a result, one check with one string detail, photos and remarks.
''' </summary>
Public Class B16
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a As String 'a)吹抜けに面する部分で、足場がない部分
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
