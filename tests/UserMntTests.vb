Public Class UserMntTests

    ' Lets the form handle what is queued (Shown, clicks, painting).
    Private Sub mDoEvents()
        For rCnt As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    <Fact>
    Public Sub AdministratorSetsAUsersLevelAndFlag()
        AppFolder.Reset()
        AppFolder.Start("alice")
        AppFolder.Start("bob")
        AppFolder.Start("alice")
        ' While busy, the message label shows with the command buttons disabled.
        Dim rBusy As New List(Of String)

        Dim rForm As New frmUserMnt
        AddHandler rForm.lblMessage.VisibleChanged,
            Sub() If rForm.lblMessage.Visible Then rBusy.Add(rForm.lblMessage.Text & rForm.cmdUpdate.Enabled & rForm.cmdCancel.Enabled & rForm.cmdClose.Enabled)
        rForm.Show()
        mDoEvents()

        ' Each row: name, level and 有効/無効, sorted by name.
        Assert.Equal({"alice", pMSG_09管理者, pMSG_有効}, Array.ConvertAll(CStr(rForm.lstUser.Items(0)).Split(ControlChars.Tab), Function(s) s.Trim))
        Assert.Equal({"bob", pMSG_99利用不可, pMSG_有効}, Array.ConvertAll(CStr(rForm.lstUser.Items(1)).Split(ControlChars.Tab), Function(s) s.Trim))

        ' Picking a row fills the panel.
        rForm.lstUser.SelectedIndex = 1
        Assert.Equal("bob", rForm.lblUserName.Text)
        Assert.True(rForm.rdoInvalid.Checked)
        Assert.False(rForm.chkInvalid.Checked)

        ' 更新 stores level, flag and who changed it, reloads the list and keeps the row picked.
        rForm.rdoSave.Checked = True
        rForm.chkInvalid.Checked = True
        rForm.cmdUpdate.PerformClick()
        mDoEvents()
        Assert.Equal("3|0|PC-alice|alice", AppFolder.Row("bob", "権限区分", "有効無効フラグ", "upd_computer", "upd_username"))
        Assert.Equal(1, rForm.lstUser.SelectedIndex)
        Assert.Contains(pMSG_03保存設定可, CStr(rForm.lstUser.Items(1)))
        Assert.Contains(pMSG_無効, CStr(rForm.lstUser.Items(1)))
        Assert.True(rForm.rdoSave.Checked)
        Assert.Equal({"準備中です...FalseFalseFalse", "保存中です...FalseFalseFalse"}, rBusy.ToArray)
        Assert.True(rForm.cmdUpdate.Enabled)
        Assert.False(rForm.lblMessage.Visible)

        ' クリア empties the panel.
        rForm.cmdCancel.PerformClick()
        Assert.Equal(-1, rForm.lstUser.SelectedIndex)
        Assert.Equal("", rForm.lblUserName.Text)
        Assert.False(rForm.rdoSave.Checked OrElse rForm.chkInvalid.Checked)

        ' 閉じる stores where the form stood, and the next open puts it there again.
        rForm.Location = New Drawing.Point(123, 45)
        rForm.cmdClose.PerformClick()
        mDoEvents()
        Dim rAgain As New frmUserMnt
        rAgain.Show()
        mDoEvents()
        Assert.Equal(New Drawing.Point(123, 45), rAgain.Location)
        rAgain.Close()
    End Sub

End Class
