''' <summary>
''' Plain record: a result, four checks, the first three with two string details and the fourth with
''' one, plus photos and remarks.
''' </summary>
Public Class B04
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check1_a As String
    Public Check1_b As String
    Public Check2 As Integer
    Public Check2_a As String
    Public Check2_b As String
    Public Check3 As Integer
    Public Check3_a As String
    Public Check3_b As String
    Public Check4 As Integer
    Public Check4_a As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
