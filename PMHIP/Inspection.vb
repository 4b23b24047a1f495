''' <summary>
''' 調査データ: 基本情報と部位ごとの記録。どの記録も調査と共に作られる。
''' </summary>
Public Class Inspection
    ''' <summary>
    ''' Every record is created along with the Inspection, so a fresh instance has no Nothing field.
    ''' The fields are Public, though, and can still be replaced later.
    ''' </summary>
    Public Info As New InspectionInfo
    ''' <summary>
    ''' Each part record has a type of its own, named the same as its field, so each part can carry
    ''' its own set of values.
    ''' </summary>
    Public A01 As New A01
    Public A02 As New A02
    Public A03 As New A03
    Public A04_1 As New A04_1
    Public A04_2 As New A04_2
    Public A05 As New A05
    Public A06 As New A06
    Public A07 As New A07
    Public A08 As New A08
    Public A09 As New A09
    Public A10 As New A10
    Public A11 As New A11
    Public A12 As New A12
    Public A13 As New A13
    Public A14 As New A14
    Public A15 As New A15
    Public A16 As New A16
    Public A17 As New A17
    ''' <summary>
    ''' The B records follow the same pattern as the A records: one instance per field, built when
    ''' the object is created.
    ''' </summary>
    Public B01 As New B01
    Public B02 As New B02
    Public B03 As New B03
    Public B04 As New B04
    Public B05 As New B05
    Public B06 As New B06
    Public B07 As New B07
    Public B08 As New B08
    Public B09 As New B09
    Public B10 As New B10
    Public B11 As New B11
    Public B12 As New B12
    Public B13 As New B13
    Public B14 As New B14
    Public B15 As New B15
    Public B16 As New B16
    Public B17 As New B17
    Public B18 As New B18
    Public B19 As New B19
    Public B20 As New B20
    Public B21 As New B21
    Public B22 As New B22
    Public B23 As New B23
End Class
