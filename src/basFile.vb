''' <summary>
''' Locates the settings folder, a subfolder named after the assembly under the user's roaming
''' application data, and ensures it exists.
''' </summary>
Public Module basFile

    '設定ファイルを置くフォルダ (ユーザー毎のアプリケーションデータ)
    Public Function pGetPath2GalratecAppExeRoute() As String
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), My.Application.Info.AssemblyName)
    End Function

    'フォルダがなければ作る
    Public Sub pCreatePath(ByVal strPath As String)
        IO.Directory.CreateDirectory(strPath)
    End Sub

End Module
