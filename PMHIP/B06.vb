''' <summary>
''' Plain record: a result, one check with four independent direction flags and a string detail,
''' photos and remarks.
''' </summary>
Public Class B06
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check1_a_E As Boolean
    Public Check1_a_W As Boolean
    Public Check1_a_S As Boolean
    Public Check1_a_N As Boolean
    Public Check1_b As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
