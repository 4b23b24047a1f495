''' <summary>
''' Plain record: a result, one check with two string details, photos and remarks.
''' </summary>
Public Class B02
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check1_a As String
    Public Check1_b As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
