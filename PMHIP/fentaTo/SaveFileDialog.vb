' Save-file dialog built on FileDialog: it adds CreatePrompt and shows the dialog through
' FentaToSaveDialog, writing the chosen path back into FileName on success.
Imports System.Text

Namespace fentaTo
Public Class SaveFileDialog
    Inherits FileDialog

    '
    ' Members
    '
    Private m_CreatePrompt As Boolean

    '
    ' Imports
    '
    Protected Declare Unicode Function FentaToSaveDialog Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToSaveDialog" (ByVal wnd As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal title As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal folder As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal name As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal filter As String, ByVal filter_index As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal ext As String, ByVal filename As StringBuilder, ByVal length As Integer, ByVal flag As UInteger) As Boolean

    '
    ' Methods
    '
    Public Sub New()
        MyBase.New()
        ' Both constructors turn CreatePrompt on, so the default option word is &H1808 Or &H2000 =
        ' &H3808, which still includes FileMustExist unless CheckFileExists is set to False.
        CreatePrompt = True
    End Sub
    Public Sub New(ByVal hwnd As IntPtr)
        MyBase.New(hwnd)
        CreatePrompt = True
    End Sub

    Public Property CreatePrompt As Boolean
        Get
            Return m_CreatePrompt
        End Get
        Set(value As Boolean)
            m_CreatePrompt = value
        End Set
    End Property
    Protected Overrides Function MakeFolderOption() As UInteger
        Dim option_flag As UInteger = MyBase.MakeFolderOption

        If CreatePrompt Then option_flag = option_flag Or SaveCreatePrompt

        Return option_flag
    End Function

    Public Function ShowDialog() As DialogResult
        Dim file_buffer As New StringBuilder(MAX_PATH)
        ' Unlike the open dialog, the native call returns a Boolean and only one name is read
        ' back; True means a name of at most MAX_PATH characters was written into file_buffer.
        If FentaToSaveDialog(Handle, Title, InitialDirectory, FileName, Filter, FilterIndex, DefaultExt, file_buffer, MAX_PATH, MakeFolderOption()) Then
            FileName = file_buffer.ToString
            Return DialogResult.OK
        End If
        Return DialogResult.Cancel
    End Function
End Class
End Namespace
