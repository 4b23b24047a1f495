''' <summary>
''' Plain record: a result, Check1 with no details, and Check2 through Check6, each with four
''' independent direction flags (_E, _W, _S, _N) and sometimes a further detail.
''' </summary>
Public Class B01
#Region "フィールド"
    Public Result As Integer
    Public Check1 As Integer
    Public Check2 As Integer
    ''' <summary>
    ''' The four flags are separate Booleans, so any combination, including all or none, can be
    ''' stored.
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
    ''' <summary>
    ''' These are integers rather than text, so unset values read as 0.
    ''' </summary>
    Public Check4_b As Integer
    Public Check4_c As Integer
    Public Check5 As Integer
    Public Check5_a_E As Boolean
    Public Check5_a_W As Boolean
    Public Check5_a_S As Boolean
    Public Check5_a_N As Boolean
    Public Check6 As Integer
    Public Check6_a_E As Boolean
    Public Check6_a_W As Boolean
    Public Check6_a_S As Boolean
    Public Check6_a_N As Boolean
    Public Photos As New List(Of Photo)
    Public Bikou As String
#End Region
End Class
