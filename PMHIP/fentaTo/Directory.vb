Namespace fentaTo
''' <summary>
''' Path checks shared by the File calls.
''' </summary>
Public Class Directory
    ''' <summary>
    ''' Refuses, before the native call, a path the Windows file calls cannot take: Nothing, an empty
    ''' name, control characters and " &lt; &gt; |; with check_wildcard also * and ?.
    ''' </summary>
    Friend Shared Sub CheckInvalidPathName(ByVal path_name As String, ByVal check_wildcard As Boolean)
        If path_name Is Nothing Then Throw New ArgumentNullException("path_name")
        If path_name.Trim().Length = 0 Then Throw New ArgumentException("パス名が空です。", "path_name")
        For Each c As Char In path_name
            If c < " "c OrElse """<>|".IndexOf(c) >= 0 OrElse (check_wildcard AndAlso "*?".IndexOf(c) >= 0) Then
                Throw New ArgumentException("パス名に使用できない文字が含まれています。", "path_name")
            End If
        Next
    End Sub
End Class
End Namespace
