''' <summary>
''' Plain record: a result, Check1 without details, Check2 with one string detail, photos and
''' remarks.
''' </summary>
Public Class B17
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check2 As Integer
    Public Check2_a As String 'a)鉄骨の発錆、腐食（詳しい調査が必要と考えられる物件であってその疑いがあると判断された場合）
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
