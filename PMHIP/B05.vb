''' <summary>
''' Plain record: a result, Check1 with no details, and Check2 through Check7 each with four
''' independent direction flags; only Check2, Check3 and Check5 add a string detail.
''' </summary>
Public Class B05
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check2 As Integer
    ''' <summary>
    ''' Each _E, _W, _S and _N flag is its own Boolean, so any combination can be recorded, and all
    ''' start False.
    ''' </summary>
    Public Check2_a_E As Boolean
    Public Check2_a_W As Boolean
    Public Check2_a_S As Boolean
    Public Check2_a_N As Boolean
    Public Check2_b As String
    Public Check3 As Integer
    Public Check3_a_E As Boolean
    Public Check3_a_W As Boolean
    Public Check3_a_S As Boolean
    Public Check3_a_N As Boolean
    Public Check3_b As String
    Public Check4 As Integer
    Public Check4_a_E As Boolean
    Public Check4_a_W As Boolean
    Public Check4_a_S As Boolean
    Public Check4_a_N As Boolean
    Public Check5 As Integer
    Public Check5_a_E As Boolean
    Public Check5_a_W As Boolean
    Public Check5_a_S As Boolean
    Public Check5_a_N As Boolean
    ''' <summary>
    ''' Check5_b is the only string detail after Check3; Check4, Check6 and Check7 rely on flags
    ''' alone.
    ''' </summary>
    Public Check5_b As String
    Public Check6 As Integer
    Public Check6_a_E As Boolean
    Public Check6_a_W As Boolean
    Public Check6_a_S As Boolean
    Public Check6_a_N As Boolean
    Public Check7 As Integer
    Public Check7_a_E As Boolean
    Public Check7_a_W As Boolean
    Public Check7_a_S As Boolean
    Public Check7_a_N As Boolean
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
