' Static file operations (copy, move, delete, existence test and timestamp reads) that send each
' path to native functions in fentaToUtil.DLL instead of System.IO. Every public member first
' passes its paths to Directory.CheckInvalidPathName, then calls one native function and checks
' its Boolean result. On failure the Win32 last-error code is turned into a message through
' Win32Exception and mapped to a System.IO exception type. The six timestamp getters all go
' through GetTime, which reads one WIN32_FIND_DATA record and converts the requested FILETIME.
Imports System.Runtime.InteropServices

' ファイル
Namespace fentaTo
Public Class File
    Private Const ERROR_FILE_NOT_FOUND = 2
    Private Const ERROR_PATH_NOT_FOUND = 3
    Private Const ERROR_ACCESS_DENIED = 5
    Private Const ERROR_FILE_EXISTS = 80
    Private Const ERROR_CANNOT_MAKE = 82
    Private Const MAX_PATH = 260
    ''' <summary>
    ''' Flag for the Integer Copy overload, passed to FentaToCopyFile so the copy fails when the
    ''' destination exists; the Boolean overload maps overwrite False to this value and True to 0.
    ''' </summary>
    Public Const CopyFailExists = 1
    Public Const CopyNewer = &H10
    ''' <summary>
    ''' Bit in dwFileAttributes that marks a directory; Exists and GetTime treat an entry with this
    ''' bit set as not a file.
    ''' </summary>
    Private Const FILE_ATTRIBUTE_DIRECTORY As UInteger = &H10UI
    Protected Declare Unicode Function FentaToCopyFile Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToCopyFile" (<MarshalAs(UnmanagedType.LPWStr)> ByVal src As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal dst As String, ByVal fail_exists As Integer) As Boolean
    Protected Declare Unicode Function FentaToMoveFile Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToMoveFile" (<MarshalAs(UnmanagedType.LPWStr)> ByVal src As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal dst As String) As Boolean
    Protected Declare Unicode Function FentaToDeleteFile Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToDeleteFile" (<MarshalAs(UnmanagedType.LPWStr)> ByVal path_name As String) As Boolean
    Protected Declare Unicode Function FentaToGetStatus Lib "Plugins\x64\fentaToUtil.DLL" Alias "FentaToGetStatus" (<MarshalAs(UnmanagedType.LPWStr)> ByVal path_name As String, ByRef find_data As WIN32_FIND_DATA) As Boolean
    Private Const timeCreation As Integer = 0
    Private Const timeLastWrite As Integer = 1
    Private Const timeLastAccess As Integer = 2

    Public Shared Sub Copy(ByVal sourceFileName As String, ByVal destFileName As String)
        Copy(sourceFileName, destFileName, True)
    End Sub
    Public Shared Sub Copy(ByVal sourceFileName As String, ByVal destFileName As String, ByVal overwrite As Boolean)
        ' True gives flag 0 and False gives CopyFailExists (1), so Copy(a, b) with its default
        ' True overwrites.
        Copy(sourceFileName, destFileName, If(overwrite, 0, CopyFailExists))
    End Sub
    Public Shared Sub Copy(ByVal sourceFileName As String, ByVal destFileName As String, ByVal flag As Integer)
        Directory.CheckInvalidPathName(sourceFileName, False)
        Directory.CheckInvalidPathName(destFileName, False)

        ' The flag reaches the native call unchanged, so callers of this overload may also pass
        ' CopyNewer (&H10) directly.
        If FentaToCopyFile(sourceFileName, destFileName, flag) = False Then
            ' エラー処理
            Dim error_no = Marshal.GetLastWin32Error()
            ' The last-error code is read right after the failed call and turned into the system
            ' message text; code 2 and code 3 get their own exception types, and every other code
            ' becomes IOException.
            Dim error_msg = New System.ComponentModel.Win32Exception(error_no).Message
            If error_no = ERROR_FILE_NOT_FOUND Then Throw New System.IO.FileNotFoundException(error_msg)
            If error_no = ERROR_PATH_NOT_FOUND Then Throw New System.IO.DirectoryNotFoundException(error_msg)
            Throw New System.IO.IOException(error_msg)
        End If
    End Sub
    Public Shared Sub Move(ByVal sourceFileName As String, ByVal destFileName As String)
        Directory.CheckInvalidPathName(sourceFileName, False)
        Directory.CheckInvalidPathName(destFileName, False)

        If FentaToMoveFile(sourceFileName, destFileName) = False Then
            ' エラー処理
            Dim error_no = Marshal.GetLastWin32Error()
            Dim error_msg = New System.ComponentModel.Win32Exception(error_no).Message
            If error_no = ERROR_FILE_NOT_FOUND Then Throw New System.IO.FileNotFoundException(error_msg)
            If error_no = ERROR_PATH_NOT_FOUND Then Throw New System.IO.DirectoryNotFoundException(error_msg)
            Throw New System.IO.IOException(error_msg)
        End If
    End Sub
    Public Shared Sub Delete(ByVal path_name As String)
        Directory.CheckInvalidPathName(path_name, False)

        If FentaToDeleteFile(path_name) = False Then
            ' エラー処理
            Dim error_no = Marshal.GetLastWin32Error()
            Dim error_msg = New System.ComponentModel.Win32Exception(error_no).Message
            ' Unlike Copy and Move, a missing directory (code 3) is not mapped separately and
            ' arrives as IOException.
            If error_no = ERROR_FILE_NOT_FOUND Then Throw New System.IO.FileNotFoundException(error_msg)
            Throw New System.IO.IOException(error_msg)
        End If
    End Sub
    Public Shared Function Exists(ByVal path_name As String) As Boolean
        Directory.CheckInvalidPathName(path_name, False)

        Dim find_data As New WIN32_FIND_DATA
        ' A failed lookup returns False instead of throwing, so a missing path and a native error
        ' look the same to the caller.
        If FentaToGetStatus(path_name, find_data) = True Then
            ' An existing directory also yields False; only a successful lookup with the directory
            ' bit clear counts as a file.
            If (find_data.dwFileAttributes And FILE_ATTRIBUTE_DIRECTORY) = 0 Then Return True
        End If

        Return False
    End Function
    Private Shared Function GetTime(ByVal path_name As String, ByVal time_type As Integer, ByVal local_flag As Boolean) As System.DateTime
        Directory.CheckInvalidPathName(path_name, False)

        Dim find_data As New WIN32_FIND_DATA
        ' Stays the default DateTime when the path is a directory or time_type matches none of the
        ' three selectors; that value is still returned, converted when local_flag is set.
        Dim ret As New System.DateTime
        If FentaToGetStatus(path_name, find_data) = True Then
            If (find_data.dwFileAttributes And FILE_ATTRIBUTE_DIRECTORY) = 0 Then
                If time_type = timeLastWrite Then
                    ' A FILETIME is two 32-bit halves: the high half is widened to Long before the
                    ' shift so its bits survive, then the low half is added. Example: high 1 and
                    ' low 5 give 4294967301 units of 100 ns, which FromFileTimeUtc turns into a
                    ' UTC DateTime.
                    ret = System.DateTime.FromFileTimeUtc((CType(find_data.ftLastWriteTime.dwHighDateTime, Long) << 32&) + find_data.ftLastWriteTime.dwLowDateTime)
                ElseIf time_type = timeCreation Then
                    ret = System.DateTime.FromFileTimeUtc((CType(find_data.ftCreationTime.dwHighDateTime, Long) << 32&) + find_data.ftCreationTime.dwLowDateTime)
                ElseIf time_type = timeLastAccess Then
                    ret = System.DateTime.FromFileTimeUtc((CType(find_data.ftLastAccessTime.dwHighDateTime, Long) << 32&) + find_data.ftLastAccessTime.dwLowDateTime)
                End If
            End If
        Else
            ' エラー処理
            Dim error_no = Marshal.GetLastWin32Error()
            ' Only code 3 has its own exception here; a missing file (code 2) comes out as
            ' IOException, unlike in Copy.
            Dim error_msg = New System.ComponentModel.Win32Exception(error_no).Message
            If error_no = ERROR_PATH_NOT_FOUND Then Throw New System.IO.DirectoryNotFoundException(error_msg)
            Throw New System.IO.IOException(error_msg)
        End If

        ' The FILETIME is always read as UTC; the getters without the Utc suffix pass True to
        ' shift it to the local time zone.
        If local_flag Then ret = ret.ToLocalTime()
        Return ret
    End Function
    Public Shared Function GetCreationTime(ByVal path_name As String) As System.DateTime
        Return GetTime(path_name, timeCreation, True)
    End Function
    Public Shared Function GetCreationTimeUtc(ByVal path_name As String) As System.DateTime
        Return GetTime(path_name, timeCreation, False)
    End Function
    Public Shared Function GetLastWriteTime(ByVal path_name As String) As System.DateTime
        Return GetTime(path_name, timeLastWrite, True)
    End Function
    Public Shared Function GetLastWriteTimeUtc(ByVal path_name As String) As System.DateTime
        Return GetTime(path_name, timeLastWrite, False)
    End Function
    Public Shared Function GetLastAccessTime(ByVal path_name As String) As System.DateTime
        Return GetTime(path_name, timeLastAccess, True)
    End Function
    Public Shared Function GetLastAccessTimeUtc(ByVal path_name As String) As System.DateTime
        Return GetTime(path_name, timeLastAccess, False)
    End Function
End Class
End Namespace
