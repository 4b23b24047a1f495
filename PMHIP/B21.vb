''' <summary>
''' Plain record: a result, Check1 with two pairs of string details (_a1/_a2 and _b1/_b2), Check2
''' with one pair, photos and remarks.
''' </summary>
Public Class B21
#Region "フィールド"
    Public Result As Integer '手すり壁、塀等
    Public Check1 As Integer 'a)2)設備状況表(別表3)(略)の該当項目のうち「１．確認されていない。」及び「２．確認できない。」に「レ」
    Public Check1_a1 As String
    Public Check1_a2 As String
    Public Check1_b1 As String '1)設備状況表(別表3)(略)の該当項目のうち「５．この他劣化事象」に「レ」及び注意事項(別表4)(略)が記入
    Public Check1_b2 As String
    Public Check2 As Integer
    Public Check2_a1 As String
    Public Check2_a2 As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
