''' <summary>
''' Plain record of one section: a result, one check with three string details, photos and remarks.
''' </summary>
Public Class A05
#Region "フィールド"
    Public Result As Integer '上屋・躯体
    Public Check1 As Integer '耐久性に支障をきたす劣化の可能性が否定できない物件の場合
    Public Check1_a1 As String
    Public Check1_a2 As String
    Public Check1_a3 As String
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
