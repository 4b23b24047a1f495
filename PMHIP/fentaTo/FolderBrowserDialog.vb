' Wraps a native folder picker exported by a plugin DLL so callers can use it like a Windows Forms
' dialog. Callers set Handle, Description and RootFolder, then call ShowDialog. ShowDialog passes
' them to the native function along with a fixed-size buffer. On success it copies the chosen path
' into SelectPath and returns OK; otherwise it returns Cancel.
Namespace fentaTo
    Public Class FolderBrowserDialog
        ''' <summary>
        ''' Buffer size in characters, used both as the StringBuilder capacity and as the length
        ''' argument that bounds what the native code may write.
        ''' </summary>
        Private Const MAX_DIR_PATH As Integer = 248
        Private m_Handle As IntPtr
        Private m_Description As String
        Private m_RootFolder As String
        Private m_SelectPath As String

        ''' <summary>
        ''' Unicode marshaling sends the strings as UTF-16, and the StringBuilder travels as a
        ''' writable buffer the native side fills.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("Plugins\x64\fentaToUtil.DLL", EntryPoint:="FentaToOpenFolderDialog", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
        Protected Shared Function FentaToOpenFolderDialog(ByVal wnd As IntPtr, ByVal title As String, ByVal folder As String, _
            ByVal filename As System.Text.StringBuilder, ByVal length As Integer, ByVal flag As Integer) As Boolean
        End Function

        Public Sub New()
            ' A zero handle gives the dialog no owner window.
            Me.Handle = IntPtr.Zero
        End Sub

        Public Sub New(ByVal hwnd As IntPtr)
            Me.Handle = hwnd
        End Sub

        Public Property Handle() As IntPtr
            Get
                Return m_Handle
            End Get
            Set(ByVal value As IntPtr)
                m_Handle = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        Public Property RootFolder() As String
            Get
                Return m_RootFolder
            End Get
            Set(ByVal value As String)
                m_RootFolder = value
            End Set
        End Property

        Public Property SelectPath() As String
            Get
                Return m_SelectPath
            End Get
            Set(ByVal value As String)
                m_SelectPath = value
            End Set
        End Property

        Public Function ShowDialog() As DialogResult
            Dim strFolder As New System.Text.StringBuilder(MAX_DIR_PATH)
            Dim bRtn As Boolean

            bRtn = FentaToOpenFolderDialog(Me.Handle, Me.Description, Me.RootFolder, strFolder, MAX_DIR_PATH, 0)

            ' On failure SelectPath keeps whatever value it held before the call.
            If Not bRtn Then
                Return System.Windows.Forms.DialogResult.Cancel
            End If

            Me.SelectPath = strFolder.ToString()
            Return System.Windows.Forms.DialogResult.OK
        End Function
    End Class
End Namespace
