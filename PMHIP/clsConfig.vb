Imports System.Xml.Serialization

''' <summary>
''' 設定ファイル(実行ファイルと同じフォルダの Config.xml)
''' </summary>
Public Class clsConfig

    Public FolderInfo As New clsFolderInfo

    Public Class clsFolderInfo
        ''' <summary>SAVE\&lt;建物名称&gt;\ の写真フォルダを置くフォルダ(相対パスは実行ファイルのフォルダから)</summary>
        Public SaveFolder As String = String.Empty
    End Class

    ''' <summary>設定ファイルを読み込む</summary>
    Public Function Load() As clsConfig
        ' Both the config file and a relative SaveFolder are resolved against the application base
        ' folder.
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim work As clsConfig
        ' FileMode.Open throws if Config.xml is missing. A new instance is returned, and the
        ' fields of Me are left unchanged.
        Using fs As New IO.FileStream(IO.Path.Combine(dir, "Config.xml"), IO.FileMode.Open, IO.FileAccess.Read)
            work = CType(New XmlSerializer(GetType(clsConfig)).Deserialize(fs), clsConfig)
        End Using
        ' Path.Combine keeps a rooted SaveFolder as it is. Relative "Photos" becomes base\Photos,
        ' and an empty value gives the base folder itself.
        work.FolderInfo.SaveFolder = IO.Path.Combine(dir, work.FolderInfo.SaveFolder)
        Return work
    End Function

End Class
