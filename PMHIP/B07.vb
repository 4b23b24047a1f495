''' <summary>
''' Plain record: a result, two checks with two string details each, photos and remarks.
''' </summary>
Public Class B07
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check1_a As String
    Public Check1_b As String
    Public Check2 As Integer
    Public Check2_a As String
    Public Check2_b As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region

End Class
