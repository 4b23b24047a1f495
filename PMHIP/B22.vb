''' <summary>
''' Plain record: a result, five checks each holding exactly one string detail, a photo list created
''' with the instance, and remarks.
''' </summary>
Public Class B22
#Region "フィールド"
    Public Result As Integer '手すり壁、塀等
    Public Check1 As Integer 'a)鉄景の露出等で、さび、腐食がある場合（調査可能な部分で確認する。ただし、詳しい調査が必要と考えられる物件であってその疑いがあると判断された場合）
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
