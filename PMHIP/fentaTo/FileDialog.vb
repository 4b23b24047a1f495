' Base class for the settings shared by the open and save dialogs: owner window handle, title,
' initial folder, file name, filter string and index, default extension, and three check options.
' It never shows a dialog itself; subclasses read these properties, pass them to their native call
' and write the chosen name back into FileName. MakeFolderOption turns the three Boolean options
' into the option bit word, and the subclasses override it, call the base version first and OR in
' their own bits.
Namespace fentaTo
Public Class FileDialog
    '
    ' Constants
    '   
    Protected Const DeleteTopPC As UInteger = &H1UI        'TopPC 選択時に警告を出さない
    Protected Const SaveOverWritePrompt As UInteger = &H2UI    '上書き前の確認警告が出る
    Protected Const StrictFileTypes As UInteger = &H4UI    'ファイルの種類を含まないファイル名でなければならない
    Protected Const NoChangeDir As UInteger = &H8UI    '現在の作業ディレクトリを変更しない
    Protected Const AllowMultiSelect As UInteger = &H200UI    '複数ファイルを選択できる
' for vista
    Protected Const PathMustExist As UInteger = &H800UI    'ディレクトリ・パスが存在しない場合警告を出す
    Protected Const FileMustExist As UInteger = &H1000UI    '存在しないファイル名を入力すると警告を出す
    Protected Const SaveCreatePrompt As UInteger = &H2000UI    '存在しないファイル名を保存すると新しく作成するか確認が出る
    Protected Const NoReadOnlyReturn As UInteger = &H8000UI    '読み取り専用ファイルを選択できない
    Protected Const HideMruPlace As UInteger = &H20000UI   'よく使う項目を表示しないようにする
    Protected Const HidePinnedPlaces As UInteger = &H40000UI   'お気に入りが表示されないようにする
    Protected Const NoDereferenceLinks As UInteger = &H100000UI    'ショートカットをリンク対象のファイルを示すものとして扱わない
    Protected Const DontAddToRecent As UInteger = &H2000000UI   '最近使ったファイルに追加しない
    Protected Const ShowHidden As UInteger = &H10000000UI   '隠しファイル ファイルを表示する
    Protected Const PreviewPanelOn As UInteger = &H40000000UI   'プレビューパネルを表示（開く・保存両方）

    '
    ' Win32 Structures
    '
    Protected Const MAX_PATH = 260

    '
    ' Members
    '
    Private m_DefaultExt As String
    ''' <summary>
    ''' String members stay Nothing until set; subclasses pass them unchanged to the native call,
    ''' which then receives a null pointer.
    ''' </summary>
    Private m_FileName As String
    Private m_Filter As String
    Private m_FilterIndex As Integer
    Private m_InitialDirectory As String
    Private m_Title As String
    Private m_Handle As System.IntPtr
    Private m_CheckFileExists As Boolean
    Private m_CheckPathExists As Boolean
    Private m_RestoreDirectory As Boolean

    '
    ' Methods
    '
    Sub New()
        ' Both constructors set the same defaults; with them MakeFolderOption returns &H1808
        ' (FileMustExist &H1000 + PathMustExist &H800 + NoChangeDir &H8).
        Handle = System.IntPtr.Zero
        CheckPathExists = True
        CheckFileExists = True
        RestoreDirectory = True
        FilterIndex = 1
    End Sub
    Sub New(ByVal hwnd As IntPtr)
        ' hwnd is stored as given and becomes the first argument of the subclasses' native dialog
        ' calls; the other constructor leaves it IntPtr.Zero.
        Handle = hwnd
        CheckPathExists = True
        CheckFileExists = True
        RestoreDirectory = True
        FilterIndex = 1
    End Sub
    ''' <summary>
    ''' Builds the option word from the three check properties only; both subclasses start from this
    ''' result, so changing a mapping here changes both dialogs.
    ''' </summary>
    Protected Overridable Function MakeFolderOption() As UInteger
        Dim option_flag As UInteger = 0

        If Me.CheckFileExists Then option_flag = option_flag Or FileMustExist
        If Me.CheckPathExists Then option_flag = option_flag Or PathMustExist
        ' RestoreDirectory maps to NoChangeDir, so its default True is what asks the dialog to
        ' leave the working directory alone.
        If Me.RestoreDirectory Then option_flag = option_flag Or NoChangeDir

        Return option_flag
    End Function

    '
    ' Properties
    '
    Public Property DefaultExt() As String
        Get
            Return m_DefaultExt
        End Get
        Set(ByVal value As String)
            m_DefaultExt = value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property
    Public Property Filter() As String
        Get
            Return m_Filter
        End Get
        Set(ByVal value As String)
            m_Filter = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 1 in both constructors and is passed unchanged as the native filter index.
    ''' </summary>
    Public Property FilterIndex() As Integer
        Get
            Return m_FilterIndex
        End Get
        Set(ByVal value As Integer)
            m_FilterIndex = value
        End Set
    End Property
    Public Property InitialDirectory() As String
        Get
            Return m_InitialDirectory
        End Get
        Set(ByVal value As String)
            m_InitialDirectory = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property
    Public Property Handle As System.IntPtr
        Get
            Return m_Handle
        End Get
        Set(ByVal value As System.IntPtr)
            m_Handle = value
        End Set
    End Property
    Public Property CheckFileExists() As Boolean
        Get
            Return m_CheckFileExists
        End Get
        Set(ByVal value As Boolean)
            m_CheckFileExists = value
        End Set
    End Property
    Public Property CheckPathExists() As Boolean
        Get
            Return m_CheckPathExists
        End Get
        Set(ByVal value As Boolean)
            m_CheckPathExists = value
        End Set
    End Property
    Public Property RestoreDirectory() As Boolean
        Get
            Return m_RestoreDirectory
        End Get
        Set(ByVal value As Boolean)
            m_RestoreDirectory = value
        End Set
    End Property
End Class
End Namespace
