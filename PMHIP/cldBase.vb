''' <summary>
''' 部位ごとの入力画面の基底。専用の画面がない部位はこのまま使われる。
''' </summary>
Public Class cldBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only in the constructor, so the input type and the part name stay fixed for the life of
    ''' the form.
    ''' </summary>
    Private _Type As clsConst.InputType
    Private _Bui As String

    ''' <summary>
    ''' The part name also becomes the window caption.
    ''' </summary>
    Public Sub New(ByVal pType As clsConst.InputType, ByVal pBui As String)
        _Type = pType
        _Bui = pBui
        Me.Text = pBui
    End Sub

    Public ReadOnly Property Type As clsConst.InputType
        Get
            Return _Type
        End Get
    End Property

    Public ReadOnly Property Bui As String
        Get
            Return _Bui
        End Get
    End Property

    '保存
    Public Overridable Sub Save(ByVal pData As Inspection)
    End Sub

    '読込
    Public Overridable Sub Read(ByVal pData As Inspection)
    End Sub

    ''' <summary>
    ''' 項目 N の詳細欄(pSelN のテキストボックス)は「有り」(CheckN_2)が選ばれている間だけ入力できる。
    ''' </summary>
    Protected Sub AddEvent()
        ' Only direct children of the form are scanned, so a pSel panel nested inside another
        ' container gets no handler. Call this after the controls exist, because before that the
        ' loop finds nothing.
        For Each p As Control In Me.Controls
            If Not p.Name.StartsWith("pSel") Then Continue For
            ' Substring(4) drops the "pSel" prefix, so panel "pSel3" looks for "Check3_2". The
            ' True argument searches everything nested inside the panel.
            Dim found() As Control = p.Controls.Find("Check" & p.Name.Substring(4) & "_2", True)
            If found.Length = 0 Then Continue For
            ' A matching control that is not a RadioButton makes this cast throw.
            Dim ari As RadioButton = CType(found(0), RadioButton)
            Dim panel As Control = p
            ' Each handler captures its own panel and button, so toggling one item affects only
            ' that item's detail box.
            AddHandler ari.CheckedChanged, Sub() SetDetailEnabled(panel, ari.Checked)
            ' CheckedChanged fires only on later changes, so the current state is applied here
            ' once.
            SetDetailEnabled(panel, ari.Checked)
        Next
    End Sub

    Private Shared Sub SetDetailEnabled(ByVal pPanel As Control, ByVal pEnabled As Boolean)
        ' Only TextBoxes placed directly in the panel are switched; deeper ones stay as they are.
        For Each c As Control In pPanel.Controls
            If TypeOf c Is TextBox Then c.Enabled = pEnabled
        Next
    End Sub

End Class
