<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's folder as a new user gets it: the empty database beside the exe, no Setting or Log
''' folder yet. The tests run the program's code from here.
''' </summary>
Friend Module AppFolder

    Public ReadOnly AppPath As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly SettingMdb As String = Path.Combine(AppPath, "Setting", "datUSBBackUp.mdb")

    Public Sub Reset()
        For Each rFolder As String In {"Setting", "Log"}
            If Directory.Exists(Path.Combine(AppPath, rFolder)) Then Directory.Delete(Path.Combine(AppPath, rFolder), True)
        Next
        File.Copy(Path.Combine(AppPath, "Empty.mdb"), Path.Combine(AppPath, "datUSBBackUp.mdb"), True)
    End Sub

    ' A start as Sub Main makes it, for the given user: connect, then look up (and register) the user.
    Public Function Start(ByVal rUserName As String) As enumKengen
        pUserName = rUserName
        pComputerName = "PC-" & rUserName
        Assert.Equal(basComm.eRetCode.ok, basUSBBackUp.pMDBConnect())
        Return basUSBBackUp.pMDBGetUserKengen()
    End Function

    ' One user's row in the open database, its columns joined by "|".
    Public Function Row(ByVal rUserName As String, ParamArray rColumns As String()) As String
        Using rCmd As New OleDb.OleDbCommand With {.Connection = pDBConn,
                .CommandText = "SELECT " & String.Join(" || '|' || ", rColumns) & " AS rRow FROM M_USER WHERE user_name = ?"}
            rCmd.Parameters.AddWithValue("@user_name", rUserName)
            Dim rDR As OleDb.OleDbDataReader = rCmd.ExecuteReader()
            Row = If(rDR.Read(), CStr(rDR("rRow")), Nothing)
            rDR.Close()
        End Using
    End Function

    ' Sets a stored user's level and flag.
    Public Sub SetUser(ByVal rUserName As String, ByVal rKengen As Integer, ByVal rFlag As Integer)
        Using rCmd As New OleDb.OleDbCommand With {.Connection = pDBConn,
                .CommandText = "UPDATE M_USER SET 権限区分 = ?, 有効無効フラグ = ? WHERE user_name = ?"}
            rCmd.Parameters.AddWithValue("@k", rKengen)
            rCmd.Parameters.AddWithValue("@f", rFlag)
            rCmd.Parameters.AddWithValue("@u", rUserName)
            rCmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
