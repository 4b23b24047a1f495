''' <summary>
''' Plain record: a result and two checks, each with four separate direction flags that may be set
''' in any combination, plus photos and remarks.
''' </summary>
Public Class B19
#Region "フィールド"
    Public Result As Integer '屋上又は屋根
    Public Check1 As Integer
    Public Check1_a_E As Boolean
    Public Check1_a_W As Boolean
    Public Check1_a_S As Boolean
    Public Check1_a_N As Boolean
    Public Check2 As Integer
    Public Check2_a_E As Boolean
    Public Check2_a_W As Boolean
    Public Check2_a_S As Boolean
    Public Check2_a_N As Boolean
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
