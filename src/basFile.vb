''' <summary>
''' ファイルとフォルダ: アプリケーションのパス, パスの連結, 有無の確認, 作成, 移動, 非表示.
''' </summary>
Module basFile

    ' アプリケーションのパス.
    Public Function pGetAppPath() As String
        ' BaseDirectory is the folder the application was loaded from, and it normally ends with a
        ' directory separator.
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ' アプリケーションのExe名 (例: elbeVio.exe).
    Public Function pGetAppExeName() As String
        Return IO.Path.GetFileName(Application.ExecutablePath)
    End Function

    ' パスとファイル名を連結する.
    Public Function pAdd_PathFile(ByVal rPath As String, ByVal rFile As String) As String
        ' Delegates to pAdd_PathFileNet, so both names join paths in the same way.
        Return pAdd_PathFileNet(rPath, rFile)
    End Function

    ' パスとファイル名を連結する (.NET).
    Public Function pAdd_PathFileNet(ByVal rPath As String, ByVal rFile As String) As String
        ' Path.Combine adds a separator only when rPath lacks one, and an absolute rFile replaces
        ' rPath entirely.
        Return IO.Path.Combine(rPath, rFile)
    End Function

    ' ファイルパスからフォルダ名を取り出す (.NET).
    Public Function pGetFilePathName2LastPathNameNet(ByVal rFilePath As String) As String
        ' Returns the whole parent folder path, not just its last segment, and returns Nothing for
        ' a root path.
        Return IO.Path.GetDirectoryName(rFilePath)
    End Function

    ' ファイルの有無確認.
    Public Function pChk_File(ByVal rFile As String) As basComm.eRetCode
        ' A missing file, a folder path, an empty path or a path the caller cannot read all give
        ' failed, not an exception.
        Return If(IO.File.Exists(rFile), basComm.eRetCode.ok, basComm.eRetCode.failed)
    End Function

    ' フォルダの有無確認.
    Public Function pChk_Folder(ByVal rPath As String) As basComm.eRetCode
        Return If(IO.Directory.Exists(rPath), basComm.eRetCode.ok, basComm.eRetCode.failed)
    End Function

    ' フォルダ作成.
    Public Function pCreateFolder(ByVal rPath As String) As basComm.eRetCode
        Try
            ' CreateDirectory also makes missing parent folders and succeeds when the folder
            ' already exists, so ok does not mean the folder is new.
            IO.Directory.CreateDirectory(rPath)
            Return basComm.eRetCode.ok
        Catch ex As Exception
            Return basComm.eRetCode.failed
        End Try
    End Function

    ' ファイル移動.
    Public Function pFileMove(ByVal rFrom As String, ByVal rTo As String) As basComm.eRetCode
        Try
            ' File.Move does not overwrite, so an existing rTo fails; that error and any other
            ' come back as failed, with the reason dropped.
            IO.File.Move(rFrom, rTo)
            Return basComm.eRetCode.ok
        Catch ex As Exception
            Return basComm.eRetCode.failed
        End Try
    End Function

    ' フォルダを非表示にする (False で表示に戻す).
    Public Function pFolderHidden(ByVal rPath As String, ByVal rHidden As Boolean) As basComm.eRetCode
        Try
            ' A missing folder surfaces when Attributes is read or written, and it ends in the
            ' Catch as failed.
            Dim rInfo As New IO.DirectoryInfo(rPath)
            If rHidden Then
                ' Only the Hidden bit is set or cleared; other attributes such as ReadOnly are
                ' kept because the change is combined with the current value.
                rInfo.Attributes = rInfo.Attributes Or IO.FileAttributes.Hidden
            Else
                rInfo.Attributes = rInfo.Attributes And Not IO.FileAttributes.Hidden
            End If
            Return basComm.eRetCode.ok
        Catch ex As Exception
            Return basComm.eRetCode.failed
        End Try
    End Function

End Module
