' Creates desktop shortcuts through the Windows Script Host COM shell and checks whether the
' current user is already running this application. Both shortcut routines build a .lnk path on
' the desktop from the given name, create the shell object by class ID, fill in the shortcut's
' properties and save it, then release both COM objects in Finally. pAppPrevInstanceUser first
' collects the IDs of processes whose name matches the executable. It then calls WMI's
' Win32_Process GetOwner to count how many of those processes belong to the current user.
Imports System.Management


Module basWSHObjectModel


#Region "接続PCコンピュータ情報を取得する"


    ''' <summary >
    ''' Windows Script Host Object Model 'シェルのAPI'でのショートカットの作成
    ''' </summary>
    ''' 
    ''' <param name="strShotCutNameJPN">ショートカットの名前</param>
    ''' <param name="strArguments">任意:ショートカットを起動するときに実行するコマンド/exeに渡す引数</param>
    ''' <param name="strHotkey">任意:ショートカットキー(必ず大文字)</param>
    ''' <param name="strComment">任意:備考欄</param>
    ''' <remarks>
    ''' 参照の設定/COM/'Windows Scripting Host Object Model'を選択\次へ
    ''' 参照設定画面で「Windows Scripting Host Object Model」の「参照設定」にチェックを入れて、追加ボタン押下\OKボタン
    ''' </remarks>
    Public Sub pCreateCurrentExeShoutCutDeskTop( _
                ByVal strShotCutNameJPN As String _
                , Optional ByVal strArguments As String = "" _
                , Optional ByVal strHotkey As String = "" _
                , Optional ByVal strComment As String = "")

        '現在実行中のExePath
        Dim strCurrentExePath As String = System.Windows.Forms.Application.ExecutablePath

        'ショートカットファイルのパスを作成
        Dim strShortCutPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), strShotCutNameJPN + ".lnk")
        ' The shell object is created at run time from its COM class ID rather than with New; the
        ' cast to WshShell needs the interop reference.
        Dim wshShell As IWshRuntimeLibrary.WshShell =
                CType(System.Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8"))), IWshRuntimeLibrary.WshShell)

        '''''''''''''''''WshShortCutオブジェクトの作成
        Dim wshCutObject As IWshRuntimeLibrary.IWshShortcut =
            CType(wshShell.CreateShortcut(strShortCutPath), IWshRuntimeLibrary.IWshShortcut)

        ' Any failure while setting properties or saving is caught and discarded, so no shortcut
        ' appears and the caller gets no indication.
        Try

            'ショートカットのリンク先ファイルのファイルパスの指定
            wshCutObject.TargetPath = strCurrentExePath
            'ショートカットを起動するときに実行するコマンド/exeに渡す引数
            wshCutObject.Arguments = strArguments
            'WorkingDirectory
            wshCutObject.WorkingDirectory = System.Windows.Forms.Application.StartupPath
            'ショートカットキー(必ず大文字)
            wshCutObject.Hotkey = strHotkey
            'ウィンドウ
            wshCutObject.WindowStyle = 1
            'コメント
            wshCutObject.Description = strComment
            'アイコンファイル
            wshCutObject.IconLocation = System.Windows.Forms.Application.ExecutablePath + ",0"
            'ショートカットファイル(.lnk)の保存
            wshCutObject.Save()

        Catch ex As Exception

        Finally
            '解放
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wshCutObject)
            ' FinalReleaseComObject drops every runtime reference at once; the shortcut is
            ' released before the shell that created it.
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wshShell)
        End Try

    End Sub

    ''' <summary >
    ''' Windows Script Host Object Model 'シェルのAPI'でのショートカットの作成
    ''' </summary>
    ''' 
    ''' <param name="strShotCutNameJPN">ショートカットの名前</param>
    ''' <param name="strFile">ファイル名</param>
    ''' <param name="strArguments">任意:ショートカットを起動するときに実行するコマンド/exeに渡す引数</param>
    ''' <param name="strHotkey">任意:ショートカットキー(必ず大文字)</param>
    ''' <param name="strComment">任意:備考欄</param>
    Public Sub pCreateFileShoutCut( _
                ByVal strShotCutNameJPN As String _
                , ByVal strFile As String _
                , Optional ByVal strArguments As String = "" _
                , Optional ByVal strHotkey As String = "" _
                , Optional ByVal strComment As String = "")

        'ショートカットファイルのパスを作成
        Dim strShortCutPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), strShotCutNameJPN + ".lnk")
        ' Created the same way as above, but here the target is any given file rather than the
        ' running executable.
        Dim wshShell As IWshRuntimeLibrary.WshShell =
            CType(System.Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8"))), IWshRuntimeLibrary.WshShell)

        '''''''''''''''''WshShortCutオブジェクトの作成
        Dim wshCutObject As IWshRuntimeLibrary.IWshShortcut =
            CType(wshShell.CreateShortcut(strShortCutPath), IWshRuntimeLibrary.IWshShortcut)

        ' The working directory is taken from the target file's path through basFile, and the icon
        ' is the file's first icon, index 0.
        Try

            '対象ファイル
            wshCutObject.TargetPath = strFile
            '対象ファイルの引数
            wshCutObject.Arguments = strArguments
            'WorkingDirectory
            wshCutObject.WorkingDirectory = basFile.pGetFilePathName2LastPathNameNet(strFile)
            'ショートカットキー(必ず大文字)
            wshCutObject.Hotkey = strHotkey
            'ウィンドウ
            wshCutObject.WindowStyle = 1
            'コメント
            wshCutObject.Description = strComment
            'アイコンファイル
            wshCutObject.IconLocation = strFile + ",0"
            'ショートカットファイル(.lnk)の保存
            wshCutObject.Save()

        Catch ex As Exception

        Finally
            '解放
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wshCutObject)
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wshShell)
        End Try

    End Sub


    ''' <summary>
    ''' ユーザーの重複起動をチェックする
    ''' </summary>
    ''' <returns></returns>
    Public Function pAppPrevInstanceUser() As basComm.eRetCode

        ' Failed means no duplicate was found; ok is returned only when the same user is running
        ' more than one instance.
        pAppPrevInstanceUser = basComm.eRetCode.failed
        ' エラーの場合に使用します.
        Dim rMsgErr As String = ""

        ' プロセスのリストを取得
        ' すべてのプロセスを取得する
        Dim rProcesses As Process() = Process.GetProcesses()

        Dim rProcess As Process

        ' 起動実行中のプロセス名から`".exe"`を省いた文字列
        Dim rProcessName As String = basFile.pGetAppExeName.ToLower.Replace(".exe", "")
        ' 起動実行中の`ユーザー名`
        Dim rUserName As String = basComm.pGetUserName.ToLower
        ' 重複起動しているProcessIDを格納する
        Dim rProcessIDs As String() = Nothing
        ' 重複起動している数 (-1で初めて起動している)
        Dim rMultipleAPS As Integer = -1

        ' ユーザーの重複起動数
        Dim rCnt As Integer = 0

        ' Win32_Processを取得するクラスのインスタンスを作成
        Dim rMC As ManagementClass = New ManagementClass("Win32_Process")
        ' Win32_Process全体を取得するクラスのインスタンスを取得
        Dim rMOC As ManagementObjectCollection = rMC.GetInstances()

        Dim rMO As ManagementObject
        ' ProcessID
        Dim rProcessID As String = ""
        Dim rCnt2 As Integer = 0
        Dim rOwner As String = ""

        Dim rArrayOwners As String() = Nothing
        ' Two slots, which GetOwner fills with the user name and the domain; only slot 0 is
        ' compared.
        rArrayOwners = New String(1) {}

        ' プロセッサユーザーを絞り込む.
        ' 重複起動しているか調べる
        Try
            ' Process.ProcessName leaves out ".exe", so it is compared with the executable name
            ' lowercased and stripped of ".exe".
            For Each rProcess In rProcesses
                ' ◆比較対象のインスタンス名と、実行中のプロセス名が同一だった場合
                If rProcess.ProcessName.ToLower = rProcessName Then
                    ' Starts at -1 so the first match lands at index 0; after the loop it equals
                    ' the number of matches minus one. Example: two running copies give
                    ' rMultipleAPS 1 and two IDs in rProcessIDs.
                    rMultipleAPS += 1
                    ' ReDim Preserve grows the array by one element while keeping the IDs already
                    ' stored.
                    ReDim Preserve rProcessIDs(rMultipleAPS)
                    rProcessIDs(rMultipleAPS) = CStr(rProcess.Id)
                End If
            Next

            ' ◆一度しか起動されていない場合
            If rMultipleAPS = -1 Then
                ' 該当せず
                pAppPrevInstanceUser = basComm.eRetCode.failed
            Else
                ' Walks every WMI process; for each one owned by the current user, its ID is
                ' checked against the collected IDs.
                For Each rMO In rMOC
                    'ProcessID
                    rProcessID = rMO("ProcessId").ToString

                    'プロセスを実行しているユーザー名の取り出し
                    rMO.InvokeMethod("GetOwner", rArrayOwners)

                    '自プロセスを起動しているユーザーかチェック
                    rOwner = pIn2String(rArrayOwners(0), False, "", False).ToLower
                    ' 比較元のユーザー名が存在しない場合.
                    If rOwner.Length = 0 Then
                    ElseIf rOwner = rUserName Then
                        ' ◆比較対象のインスタンスと、実行中のユーザーが同一だった場合
                        For rCnt2 = 0 To rMultipleAPS Step 1
                            ' Both IDs are numbers converted to strings, so they are compared as
                            ' text.
                            If rProcessIDs(rCnt2) = rProcessID Then
                                rCnt += 1
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' On an exception the message is shown, and the count gathered so far still decides
            ' the result.
            rMsgErr = "pAppPrevInstanceUser.でエラーがありました."
            rMsgErr += ControlChars.NewLine + " " + ex.Message
            ' The message box is shown on whichever thread called this function.
            MessageBox.Show(rMsgErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try

        ' The running instance counts itself, so 2 or more means the same user has another
        ' instance. Example: this user's copy plus another user's copy gives rCnt 1, so the result
        ' is failed.
        If rCnt > 1 Then
            Return basComm.eRetCode.ok
        Else
            Return basComm.eRetCode.failed
        End If

    End Function


#End Region


End Module
