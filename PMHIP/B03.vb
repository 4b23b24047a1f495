''' <summary>
''' Plain record: a result, three checks with one or two string details each, photos and remarks.
''' </summary>
Public Class B03
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check1_a As String
    Public Check1_b As String
    Public Check2 As Integer
    Public Check2_a As String
    Public Check3 As Integer
    Public Check3_a As String
    Public Check3_b As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
