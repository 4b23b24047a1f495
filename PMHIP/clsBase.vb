''' <summary>
''' Defines two data holders. Photo describes one attached picture: its state, file name, two
''' comments, four direction flags, five free-text slots, a selection flag and an integer kind.
''' InspectionInfo is the survey header, holding client, property, schedule, engineer and office
''' details plus its own photo list. The section classes also keep a List(Of Photo). Neither type
''' does any work beyond Photo's two constructors.
''' </summary>
Public Class Photo
    Public Check As Integer '0:未作成，1:作成済
    Public CheckState As String
    Public FileName As String
    Public InputComment As String
    Public DataComment As String
    Public Check_e As Boolean
    Public Check_w As Boolean
    Public Check_s As Boolean
    Public Check_n As Boolean
    Public Check_1 As String
    Public Check_2 As String
    Public Check_3 As String
    Public Check_4 As String
    Public Check_5 As String
    Public SelPict As Boolean = True
    Public NaiGai As Integer
    Public Sub New()
        SelPict = True
        Check = 0
        ' CStr(0) stores the text "0", so CheckState holds digits as a string rather than as an
        ' integer.
        CheckState = CStr(0)
        ' Unlike the section records' strings, every string here starts as String.Empty rather
        ' than Nothing.
        FileName = String.Empty
        InputComment = String.Empty
        DataComment = String.Empty
        Check_e = False
        Check_w = False
        Check_s = False
        Check_n = False
        Check_1 = String.Empty
        Check_2 = String.Empty
        Check_3 = String.Empty
        Check_4 = String.Empty
        Check_5 = String.Empty
        SelPict = True
        NaiGai = 0
    End Sub
    Public Sub New(ByVal pCheck As Integer, ByVal pCheckState As Integer, ByVal pFileName As String, ByVal pInputComment As String, ByVal pDataComment As String, ByVal pCheck_e As Boolean, ByVal pCheck_w As Boolean, ByVal pCheck_s As Boolean, ByVal pCheck_n As Boolean, ByVal pCheck_1 As String, ByVal pCheck_2 As String, ByVal pCheck_3 As String, ByVal pCheck_4 As String, ByVal pCheck_5 As String, ByVal pSelPict As Boolean, ByVal pNaiGai As Integer)
        ' This value is overwritten by pSelPict below, so the stored value ends up being the
        ' argument.
        SelPict = True
        Check = pCheck
        ' The integer is turned into text; for example, 1 becomes "1".
        CheckState = CStr(pCheckState)
        ' Strings are stored as passed, so a Nothing argument stays Nothing rather than becoming
        ' String.Empty.
        FileName = pFileName
        InputComment = pInputComment
        DataComment = pDataComment
        Check_e = pCheck_e
        Check_w = pCheck_w
        Check_s = pCheck_s
        Check_n = pCheck_n
        Check_1 = pCheck_1
        Check_2 = pCheck_2
        Check_3 = pCheck_3
        Check_4 = pCheck_4
        Check_5 = pCheck_5
        SelPict = pSelPict
        NaiGai = pNaiGai
    End Sub
End Class
Public Class InspectionInfo
    Public Construction As clsConst.InputType
    Public CreateDate As String
    '事業者・担当者関連
    Public TyousaIrainushi As String
    Public TyousaTachiaisya As String
    '物件名称関連
    Public TatemonoName As String
    Public Location As String
    Public LocationType As Integer
    Public MansionName As String
    Public RoomNo As String
    Public ConstructionType As Integer
    '調査情報
    Public GroundFloor As String
    Public BasementFloor As String
    Public FloorSpace As String
    ''' <summary>
    ''' Dates and times are plain strings, so no parsing or range check happens here.
    ''' </summary>
    Public InspectionDate As String
    Public HourFrom As String
    Public MinuteFrom As String
    Public HourTo As String
    Public MinuteTo As String
    Public Weather As String
    '建物関連
    Public BuildingType As Integer
    '担当者情報
    Public EngineerName As String
    Public EngineerType As Integer
    Public EngineerRegistName As String
    Public EngineerRegistType As Integer
    Public EngineerRegistNo As String
    Public OfficeName As String
    Public OfficeRegistName As String
    Public OfficeRegistNo As String
    Public LectureInstitution As String
    Public CertificateNo As String
    Public DocumentResult As Integer
    Public DocumentName As String
    ''' <summary>
    ''' Created per instance, so Photos starts empty, while the string fields start as Nothing and
    ''' the integer fields as 0.
    ''' </summary>
    Public Photos As New List(Of Photo)
End Class
