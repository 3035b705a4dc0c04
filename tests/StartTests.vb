Public Class StartTests

    <Fact>
    Public Sub FirstStartMovesTheDatabaseAndRegistersUsers()
        AppFolder.Reset()

        ' The first user ever becomes administrator; the file moves from beside the exe into Setting.
        Assert.Equal(enumKengen.e09Admin, AppFolder.Start("alice"))
        Assert.False(File.Exists(Path.Combine(AppFolder.AppPath, "datUSBBackUp.mdb")))
        Assert.True(File.Exists(AppFolder.SettingMdb))
        Assert.Equal("9|1|PC-alice|PC-alice|alice|alice",
                     AppFolder.Row("alice", "権限区分", "有効無効フラグ", "mk_computer", "upd_computer", "mk_username", "upd_username"))

        ' A user seen later is stored with 99 and gets no access; a known user keeps the stored level.
        Assert.Equal(enumKengen.e99無効, AppFolder.Start("bob"))
        Assert.Equal("99|1", AppFolder.Row("bob", "権限区分", "有効無効フラグ"))
        Assert.Equal(enumKengen.e09Admin, AppFolder.Start("alice"))
    End Sub

    <Fact>
    Public Sub StoredFlagAndLevelDecideTheUsersLevel()
        AppFolder.Reset()
        AppFolder.Start("alice")
        AppFolder.Start("bob")

        AppFolder.SetUser("bob", 3, pINT_有効)
        Assert.Equal(enumKengen.e03Master, AppFolder.Start("bob"))
        ' A disabled user has no access, whatever the stored level.
        AppFolder.SetUser("alice", 9, pINT_無効)
        Assert.Equal(enumKengen.e99無効, AppFolder.Start("alice"))
    End Sub

    <Fact>
    Public Sub MissingDatabaseFailsWithItsMessage()
        AppFolder.Reset()
        File.Delete(Path.Combine(AppFolder.AppPath, "datUSBBackUp.mdb"))
        Dim rMsg As String = ""

        Assert.Equal(basComm.eRetCode.failed, basUSBBackUp.pMDBConnect(rMsg))
        Assert.StartsWith("指定のファイルが存在していません.", rMsg)
    End Sub

    <Fact>
    Public Sub SecondStartBySameUserEndsAtOnce()
        AppFolder.Reset()
        Dim rInfo As New ProcessStartInfo(Path.Combine(AppFolder.AppPath, "elbeVio"), "elbeVio.exe") With {
            .UseShellExecute = False, .WorkingDirectory = AppFolder.AppPath}

        Dim rStarted As New List(Of Process)
        Try
            ' The first start registers its user, then opens the screen and stays.
            rStarted.Add(Process.Start(rInfo))
            Dim rDeadline As DateTime = Now.AddSeconds(30)
            Do Until File.Exists(AppFolder.SettingMdb) OrElse rStarted(0).HasExited OrElse Now > rDeadline
                Threading.Thread.Sleep(200)
            Loop
            Threading.Thread.Sleep(2000)
            Assert.False(rStarted(0).HasExited)

            rStarted.Add(Process.Start(rInfo))
            Assert.True(rStarted(1).WaitForExit(20000))
            Assert.Equal(0, rStarted(1).ExitCode)
            Assert.False(rStarted(0).HasExited)
        Finally
            For Each rProcess As Process In rStarted
                If Not rProcess.HasExited Then rProcess.Kill()
            Next
        End Try
    End Sub

End Class
