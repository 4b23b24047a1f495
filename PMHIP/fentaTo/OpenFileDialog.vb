' Open-file dialog built on FileDialog: it adds multi-select and preview-panel options, shows the
' dialog through fentaToUtil.DLL and stores the chosen name in FileName. ShowDialog computes the
' option word, calls FentaToOpenDialog and treats a zero return as cancel. When multi-select is
' on, it also fills _file_list, which FileNames exposes.
Imports System.Text

Namespace fentaTo
''' <summary>
''' Open dialog. With AllowSelect on, the native call returns a handle that is walked with
''' FentaToOpenDialogNext to collect every selected file.
''' </summary>
Public Class OpenFileDialog
    Inherits FileDialog

    '
    ' Members
    '
    Protected _file_list As New List(Of String)
    Private m_AllowSelect As Boolean
    Private m_PreviewPanel As Boolean

    '
    ' Methods
    '
    Protected Declare Unicode Function FentaToOpenDialog Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToOpenDialog" (ByVal wnd As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal title As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal folder As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal name As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal filter As String, ByVal index As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal ext As String, ByVal filename As StringBuilder, ByVal length As UInteger, ByVal flag As UInteger) As Integer
    Protected Declare Unicode Function FentaToOpenDialogNext Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToOpenDialogNext" (ByVal handle As Integer, ByVal filename As StringBuilder, ByVal length As UInteger) As Boolean
    Protected Declare Unicode Function FentaToOpenDialogClose Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToOpenDialogClose" (ByVal handle As Integer) As Boolean
    Sub New()
        MyBase.New()
        AllowSelect = False
        PreviewPanel = False
    End Sub
    Sub New(ByVal hwnd As IntPtr)
        MyBase.New(hwnd)
        AllowSelect = False
        PreviewPanel = False
    End Sub

    '
    ' Properties
    '
    Public Property AllowSelect As Boolean
        Get
            Return m_AllowSelect
        End Get
        Set(value As Boolean)
            m_AllowSelect = value
        End Set
    End Property
    Public Property PreviewPanel As Boolean
        Get
            Return m_PreviewPanel
        End Get
        Set(value As Boolean)
            m_PreviewPanel = value
        End Set
    End Property
    ''' <summary>
    ''' ToArray returns a new array, so callers cannot change _file_list through it.
    ''' </summary>
    Public ReadOnly Property FileNames As String()
        Get
            Return _file_list.ToArray()
        End Get
    End Property
    Protected Overrides Function MakeFolderOption() As UInteger
        Dim option_flag As UInteger = MyBase.MakeFolderOption

        ' With both options on and the base defaults, the word is &H1808 Or &H200 Or &H40000000 =
        ' &H40001A08.
        If AllowSelect Then option_flag = option_flag Or AllowMultiSelect
        If PreviewPanel Then option_flag = option_flag Or PreviewPanelOn

        Return option_flag
    End Function


    Public Function ShowDialog() As DialogResult
        Dim file_buffer As New StringBuilder(MAX_PATH)

        Dim dialog_handle As Integer
        Dim option_flag As UInteger = MakeFolderOption()
        ' file_buffer receives the first selected path, at most MAX_PATH characters; a non-zero
        ' return is also the handle for the later calls.
        dialog_handle = FentaToOpenDialog(Handle, Title, InitialDirectory, FileName, Filter, FilterIndex, DefaultExt, file_buffer, MAX_PATH, option_flag)
        If dialog_handle <> 0 Then
            FileName = file_buffer.ToString

            ' Tests the computed bits rather than AllowSelect, so an override of MakeFolderOption
            ' that sets AllowMultiSelect also triggers list collection.
            If (option_flag And AllowMultiSelect) = AllowMultiSelect Then
                ' 複数選択
                _file_list = New List(Of String)
                _file_list.Add(FileName)
                ' The same buffer is reused: each name is copied out with ToString before the next
                ' call overwrites it, and the loop ends when the native function returns False.
                While FentaToOpenDialogNext(dialog_handle, file_buffer, MAX_PATH)
                    _file_list.Add(file_buffer.ToString)
                End While
                FentaToOpenDialogClose(dialog_handle)
            End If

            Return DialogResult.OK
        End If
        Return DialogResult.Cancel
    End Function
End Class
End Namespace
