''' <summary>
''' 起動: ユーザーを登録し, 管理者にはユーザーメンテを開く.
''' </summary>
Module basMain

    Public Sub Main()
        Dim rMsg As String = ""

        ' Both names are set first, before the instance check and the database calls that follow.
        pComputerName = Environment.MachineName
        pUserName = basComm.pGetUserName()

        ' 同じユーザーが起動中なら終了.
        If basWSHObjectModel.pAppPrevInstanceUser() = basComm.eRetCode.ok Then
            Exit Sub
        End If

        ' MDB接続.
        If basUSBBackUp.pMDBConnect(rMsg) = basComm.eRetCode.failed Then
            MessageBox.Show(rMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' 権限 (初めてのユーザーはここで登録される).
        pUserKengen = basUSBBackUp.pMDBGetUserKengen()
        ' Only e09Admin opens frmUserMnt, and Application.Run keeps Main running until that form
        ' closes; any other level shows the message and ends.
        If pUserKengen = enumKengen.e09Admin Then
            Application.Run(New frmUserMnt)
        Else
            MessageBox.Show("ユーザーメンテは管理者だけが利用できます.", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Module
