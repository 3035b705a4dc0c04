''' <summary>
''' Holds the application's shared state and database access: the OLE DB connection, the current
''' computer and user names, the resolved permission level, date formats and display strings.
''' pMDBConnect must run first. It makes sure the database file is in the hidden Setting folder
''' under the application path, moving it there from the application folder on first run, and then
''' opens pDBConn. pMDBGetUserKengen then uses that open connection and pUserName, which must
''' already be set, to look up the user's permission in M_USER and to register users it does not
''' find. pGetPathSetting and pGetPathLog return folder paths and create the folder when it is
''' absent.
''' </summary>
Module basUSBBackUp

    ' データベース
    Public pDBConn As OleDb.OleDbConnection

    ' ユーザー権限
    Public Enum enumKengen
        ''' <summary>
        ''' These numbers are stored in M_USER's 権限区分 column and cast straight back, so they must
        ''' match the stored values; e99無効 also marks disabled or unresolved users.
        ''' </summary>
        e00User = 0
        e03Master = 3
        e09Admin = 9
        e99無効 = 99
    End Enum

    ''' <summary>
    ''' Compared against the 有効無効フラグ column; a user record whose flag equals 0 resolves to e99無効.
    ''' </summary>
    Public pINT_無効 As Integer = 0
    Public pINT_有効 As Integer = 1

    ' DBファイル.
    Private Const mFILE_MDB As String = "datUSBBackUp.mdb"
    ' パス名 設定
    Private Const mFILE_PATH_SETTING As String = "Setting"
    ' パス名 Log
    Private Const mFILE_PATH_LOG As String = "Log"

    '----------------------------------------------------------------------
    ' コンピュータ名.
    Public pComputerName As String = ""
    ' ユーザー名.
    Public pUserName As String = ""

    ' 日付をFormatする
    Public pFORMAT_YMD As String = "yyyy/MM/dd"
    ' 日付をFormatする
    Public pFORMAT_YMDHMS As String = "yyyy/MM/dd HH:mm:ss"

    '----------------------------------------------------------------------
    ' DBデータ 変数.
    Public pMSG_00一般利用 As String = "一般利用"
    Public pMSG_03保存設定可 As String = "保存設定可"
    Public pMSG_09管理者 As String = "管理者(ユーザーメンテ)"
    Public pMSG_99利用不可 As String = "利用不可"
    Public pMSG_有効 As String = "有効"
    Public pMSG_無効 As String = "無効"

    '----------------------------------------------------------------------
    '   ユーザー権限
    Public pUserKengen As enumKengen = enumKengen.e00User
    '----------------------------------------------------------------------
    ' MDB接続.
    Public Function pMDBConnect(Optional ByRef rMsg As String = "") As basComm.eRetCode

        ' Starts as failed so that every Exit Function path returns failed; only reaching the last
        ' line sets ok.
        pMDBConnect = basComm.eRetCode.failed

        ' アプリケーションのパス.
        Dim rFILE_MDB_BASE As String = basFile.pGetAppPath()
        ' The copy beside the executable is used only as a source for first-run setup; the
        ' connection always opens the copy in the Setting folder.
        rFILE_MDB_BASE = basFile.pAdd_PathFileNet(rFILE_MDB_BASE, mFILE_MDB)
        ' 設定のパス.
        Dim rPATH_SETTING As String = basUSBBackUp.pGetPathSetting()

        ' 成功判定.
        Dim rBLN As Boolean = False
        ' ファイルパス作成.
        Dim rFILE_PATH_MDB As String = basFile.pAdd_PathFileNet(rPATH_SETTING, mFILE_MDB)

        ' ファイルの有無確認.
        pRetVal = basFile.pChk_File(rFILE_PATH_MDB)
        ' When the Setting copy is missing, the base copy is moved in; the error message is
        ' prepared before the move is attempted.
        If pRetVal = basComm.eRetCode.failed Then
            ' 必須ファイルが存在しません.
            rMsg = "指定のファイルが存在していません."
            rMsg += ControlChars.NewLine + "管理者に連絡してください."

            ' 移動元が存在しているか確認.
            pRetVal = basFile.pChk_File(rFILE_MDB_BASE)
            ' Neither copy exists, so the function returns failed with the message already set.
            If pRetVal = basComm.eRetCode.failed Then
                Exit Function
            Else
                ' フォルダ作成.
                basFile.pCreateFolder(rPATH_SETTING)
                ' ファイル移動.
                basFile.pFileMove(rFILE_MDB_BASE, rFILE_PATH_MDB)

                ' ファイルの有無確認.
                pRetVal = basFile.pChk_File(rFILE_PATH_MDB)
                ' Checks again after the move because the results of the folder and move helpers
                ' are not checked; only the file's presence decides success.
                If pRetVal = basComm.eRetCode.failed Then
                    Exit Function
                Else
                    rBLN = True
                End If
            End If
        Else
            rBLN = True
        End If

        If rBLN Then
            '   データベースに接続します.
            pRetVal = basAccessDB.pOLEDBConnectDB(rFILE_PATH_MDB, pDBConn, "", "", False)
            ' If this fails, pDBConn cannot be used by pMDBGetUserKengen.
            If pRetVal = basComm.eRetCode.failed Then
                ' データベースに接続できませんでした.
                rMsg = "データベースに接続できませんでした."
                rMsg += ControlChars.NewLine + "管理者に連絡してください."
                Exit Function
            End If
        Else
            Exit Function
        End If
        pMDBConnect = basComm.eRetCode.ok

    End Function

    '----------------------------------------------------------------------
    Public Function pMDBGetUserKengen() As enumKengen

        ' Default result, which is also what the caller receives if any query throws, since the
        ' Catch block does not change it.
        pMDBGetUserKengen = enumKengen.e99無効
        ' SQL COMMAND.
        Dim rCmd As New OleDb.OleDbCommand
        ' SQL 用.
        Dim rDR As OleDb.OleDbDataReader = Nothing
        ' SQL 文
        Dim rSQL As String = ""
        ' エラー.
        Dim rErrMsg As String = ""

        ' 現在タイマー.
        Dim rNOW_HMS As DateTime = Now

        ' Set when no M_USER row matches the user, and this triggers the registration branch
        ' below.
        Dim rBLN As Boolean = False

        Try

            ' SQL COMMAND.
            rCmd.Connection = pDBConn

            rSQL = "SELECT "
            rSQL += " * "
            rSQL += " FROM M_USER"
            ' ユーザー名称指定
            rSQL += " WHERE user_name = ? "

            ' SQL Set.
            rCmd.CommandText = rSQL
            rCmd.Parameters.Clear()
            ' OLE DB binds ? placeholders by position, not by name, so parameters must be added in
            ' placeholder order.
            rCmd.Parameters.AddWithValue("@user_name", pUserName)
            ' Query実行
            rDR = rCmd.ExecuteReader

            If Not rDR.HasRows = True Then
                ' データ無し.
                rBLN = True
            Else
                ' Only the first matching row is read; any further rows with the same user_name
                ' are ignored.
                rDR.Read()     ' 最初について利用可能
                ' A disabled row yields e99無効 whatever its 権限区分 holds; for example, flag 0 with
                ' 権限区分 9 gives e99無効.
                If basComm.pIn2Number(rDR("有効無効フラグ")) = pINT_無効 Then
                    pMDBGetUserKengen = enumKengen.e99無効
                Else
                    ' Any stored number is cast, even one that is not an enum member.
                    pMDBGetUserKengen = CType(basComm.pIn2Number(rDR("権限区分")), enumKengen)
                End If
            End If

            ' The reader must be closed before the same command runs another query on this
            ' connection.
            rDR.Close()     ' 読み込みのクリーンアップ.

            '------------------------------------------------------------------------
            ' レコードが存在しなかったら.
            If rBLN = True Then
                ' Counts all users to find out whether the table is empty, so the very first user
                ' to start becomes administrator.
                rSQL = "SELECT "
                rSQL += " COUNT(user_name) as 件数 "
                rSQL += " FROM M_USER"

                ' SQL Set.
                rCmd.CommandText = rSQL
                rCmd.Parameters.Clear()
                ' Query実行
                rDR = rCmd.ExecuteReader

                If Not rDR.HasRows = True Then
                    ' データ無し.
                    pMDBGetUserKengen = enumKengen.e09Admin
                Else
                    rDR.Read()     ' 最初について利用可能
                    ' Example: an empty M_USER gives a count of 0 and e09Admin; when other users
                    ' exist the result stays e99無効, so the new user is registered as unusable
                    ' until the record is changed.
                    If basComm.pIn2Number(rDR("件数")) = 0 Then
                        pMDBGetUserKengen = enumKengen.e09Admin
                    Else

                    End If
                End If

                rDR.Close()     ' 読み込みのクリーンアップ.

                ' Registers the user with the resolved permission and enabled flag 1; the creation
                ' and update timestamps both come from rNOW_HMS.
                rSQL = " InSert Into M_USER ( "
                rSQL += "  user_name"
                rSQL += " ,権限区分"
                rSQL += " ,有効無効フラグ"
                rSQL += " ,mk_ymd"
                rSQL += " ,upd_ymd"
                rSQL += " ,mk_computer"
                rSQL += " ,upd_computer"
                rSQL += " ,mk_username"
                rSQL += " ,upd_username"

                rSQL += " ) Values ("
                rSQL += "  ?"
                ' The permission and the flag are concatenated as integers; only the user and
                ' computer names are bound as parameters.
                rSQL += " , " & CInt(pMDBGetUserKengen)
                rSQL += " , " & pINT_有効.ToString
                rSQL += " ,'" & Format(rNOW_HMS, pFORMAT_YMDHMS) & "'"
                rSQL += " ,'" & Format(rNOW_HMS, pFORMAT_YMDHMS) & "'"
                rSQL += " ,?"
                rSQL += " ,?"
                rSQL += " ,?"
                rSQL += " ,?"

                rSQL += " ) "

                ' SQL Set.
                rCmd.CommandText = rSQL
                rCmd.Parameters.Clear()
                ' Five parameters in the order of the five ? placeholders: user_name, mk_computer,
                ' upd_computer, mk_username, upd_username.
                rCmd.Parameters.AddWithValue("@user_name", pUserName)
                rCmd.Parameters.AddWithValue("@mk_computer", pComputerName)
                rCmd.Parameters.AddWithValue("@upd_computer", pComputerName)
                rCmd.Parameters.AddWithValue("@mk_username", pUserName)
                rCmd.Parameters.AddWithValue("@upd_username", pUserName)
                ' Query実行
                rCmd.ExecuteNonQuery()

            End If

        Catch ex As Exception
            rErrMsg = "MDBGetUserKengen.でエラーがあました."
            rErrMsg += ControlChars.NewLine + " " + ex.Message
        Finally
            ' Closes the reader even when a query throws partway through, then disposes the
            ' command while leaving pDBConn open.
            If rDR IsNot Nothing Then rDR.Close()
            rCmd.Dispose()
        End Try

    End Function

    '----------------------------------------------------------------------
    ' 設定のパス.
    Public Function pGetPathSetting() As String

        ' Every call also reapplies the hidden attribute, so the folder is hidden again each time
        ' pMDBConnect runs.
        pGetPathSetting = basFile.pAdd_PathFile(basFile.pGetAppPath, mFILE_PATH_SETTING)
        If basFile.pChk_Folder(pGetPathSetting) = basComm.eRetCode.failed Then
            ' フォルダがありません.
            ' ファイルパスを作成します.
            basFile.pCreateFolder(pGetPathSetting)
        End If
        ' 非表示にします.
        basFile.pFolderHidden(pGetPathSetting, True)

    End Function

    '----------------------------------------------------------------------
    ' Logのパス.
    Public Function pGetPathLog() As String

        ' Built the same way as the Setting path, but the Log folder is not hidden.
        pGetPathLog = basFile.pAdd_PathFile(basFile.pGetAppPath, mFILE_PATH_LOG)
        If basFile.pChk_Folder(pGetPathLog) = basComm.eRetCode.failed Then
            ' ログフォルダがありません.
            ' ファイルパスを作成します.
            basFile.pCreateFolder(pGetPathLog)
        End If

    End Function

    '----------------------------------------------------------------------

End Module
