''' <summary>
''' Plain record mixing integer checks with groups of independent Boolean flags; Check2, Check3,
''' Check5 and Check6 exist only as flag groups, while Check1, Check4 and Check7 are integers.
''' </summary>
Public Class B20
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    ''' <summary>
    ''' Every flag starts False and is set on its own, so a group may have several sub-items marked
    ''' or none.
    ''' </summary>
    Public Check2_a As Boolean
    Public Check2_i As Boolean
    Public Check2_u As Boolean
    Public Check2_e As Boolean
    Public Check2_o As Boolean
    Public Check3_a As Boolean
    Public Check3_i As Boolean
    Public Check3_u As Boolean
    Public Check3_e As Boolean
    Public Check3_o As Boolean
    Public Check4 As Integer
    Public Check5_a As Boolean
    Public Check5_i As Boolean
    Public Check5_u As Boolean
    Public Check5_e As Boolean
    Public Check5_o As Boolean
    Public Check5_ka As Boolean
    Public Check5_ki As Boolean
    Public Check5_ke As Boolean
    Public Check6_a As Boolean
    Public Check6_i As Boolean
    Public Check6_u As Boolean
    Public Check6_e As Boolean
    Public Check7 As Integer
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
