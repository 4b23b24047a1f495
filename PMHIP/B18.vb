''' <summary>
''' Plain record: a result, one check with one string detail, photos and remarks.
''' </summary>
Public Class B18
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a As String 'a)雨樋がない場合は、目視による判別が可能な範囲で目視
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
