''' <summary>
''' Plain record: a result, Check1 without details, two checks with one string detail each, photos
''' and remarks.
''' </summary>
Public Class B10
#Region "フィールド"
    Public Result As Integer '開口部（窓・ドア）
    Public Check1 As Integer
    Public Check2 As Integer
    Public Check2_a As String
    Public Check3 As Integer
    Public Check3_a As String

    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region

End Class
