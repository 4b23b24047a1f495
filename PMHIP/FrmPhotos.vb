' Declares a Windows form's designer-side members: grid columns, a context menu with a delete
' item, buttons for adding, moving up, moving down and date sorting, and private fields for an
' input type, an Inspection record, two key strings, a path and a string-keyed form dictionary.
' The constructor builds the controls through InitializeComponent, and the WithEvents fields stay
' Nothing until that runs. Dispose releases the component container and then hands off to the base
' form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPhotos
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuGrdvPhoto As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddPhoto As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnSortDatetime As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents on these columns lets event handlers bind to them through Handles clauses.
    ''' </summary>
    Friend WithEvents Key_Bui As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Key_Insp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents isSelect As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Image As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ファイル名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_e As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_w As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_n As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Check_5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NaiGai As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileDateTime As System.Windows.Forms.DataGridViewTextBoxColumn

    Private Const GRD_TOP As Integer = 50

    Private _Type As clsConst.InputType
    Private _Data As Inspection
    Private _Bui As String
    Private _Insp As String

    Private _path As String

    ''' <summary>
    ''' Each instance starts with its own empty dictionary, and adding a key that is already present
    ''' throws ArgumentException.
    ''' </summary>
    Private _tgFrmList As New Dictionary(Of String, Form)

    ''' <summary>
    ''' Code placed after InitializeComponent can rely on the controls existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the components throws.
        Try
            ' A False disposing means the call comes from finalization, so managed components are
            ' left alone, and the Nothing check covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
