''' <summary>
''' Plain record: a result and one check with four independent direction flags, plus photos and
''' remarks.
''' </summary>
Public Class B15
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer '著しい劣化、損傷の有無
    Public Check1_a_E As Boolean
    Public Check1_a_W As Boolean
    Public Check1_a_S As Boolean
    Public Check1_a_N As Boolean
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region

End Class
