''' <summary>
''' Plain record: a result, one check with one detail, photos and remarks.
''' </summary>
Public Class B08
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check1_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
