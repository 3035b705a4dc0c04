' Lets an operator review the users in the M_USER table and change each user's permission class
' and valid/invalid flag. On first show, MDBGetUserList reads every row into lstUser as a
' tab-separated line of padded name, permission text and flag text. Selecting a line parses it
' back into lblUserName, the permission radio buttons and chkInvalid. cmdUpdate writes those
' controls back through MDBUpdateUser, keyed on lblUserName, then reloads the list and reselects
' the same index. The mbolEvents field is shared by these paths to block re-entry and to silence
' selection events while the list is rebuilt.
Imports System.Data.OleDb

Public Class frmUserMnt
    ''' <summary>
    ''' Set on the first Shown so that the initial list load happens only once, even if Shown is
    ''' raised again.
    ''' </summary>
    Private mbolShown As Boolean = False
    ''' <summary>
    ''' True while an update or a list rebuild is running, and both cmdUpdate_Click and
    ''' lstUser_SelectedIndexChanged return at once while it is set. MDBGetUserList clears it on
    ''' exit, whichever method set it.
    ''' </summary>
    Private mbolEvents As Boolean = False

    Private Sub frmUserMnt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
    End Sub

    Private Sub frmUserMnt_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, False, False, True, False, False, False, False, False)

        ' The form works only in update mode: the new-mode choice is hidden, the update choice is
        ' fixed on and disabled, and the mode and message labels start hidden.
        lblMessage.Visible = False
        lblMessageStatus.Visible = False
        lblModeUpdate.Visible = False
        lblModeRef.Visible = False
        lblModeDelete.Visible = False
        lblModeNew.Visible = False
        rdoNew.Visible = False
        rdoUpdate.Enabled = False
        rdoUpdate.Checked = True
        rdoUpdate.BackColor = Color.LightGreen
        ' Owner drawing hands the painting of every row to lstUser_DrawItem, which greys out
        ' invalid users.
        lstUser.DrawMode = DrawMode.OwnerDrawFixed

    End Sub

    Private Sub frmUserMnt_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If Not mbolShown Then
            mbolShown = True
            ' Pumps pending messages so the form finishes painting before the blocking database
            ' read.
            Application.DoEvents()
            Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)

            Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "準備中です...", 3)
            MDBGetUserList()

        End If
        ' These two calls run on every Shown, not just the first, so the buttons and message label
        ' always end in their idle state.
        Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)
        Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "準備中です...", 3)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Setting -1 raises SelectedIndexChanged, but that handler exits on -1, so SetDefaultBody
        ' is what actually clears the detail controls.
        lstUser.SelectedIndex = -1
        Call SetDefaultBody()
        lstUser.Focus()

    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        Dim lngIndex As Integer

        ' Blocks a second click while a save is running, since the DoEvents below can dispatch
        ' queued clicks.
        If mbolEvents = True Then
            Exit Sub
        End If
        mbolEvents = True

        Application.DoEvents()
        Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)

        '----------------------------------------------------------------------------
        ' データベース更新
        '----------------------------------------------------------------------------
        Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "保存中です...", 3)
        ' Saved before the reload because MDBGetUserList clears lstUser and loses the selection.
        lngIndex = lstUser.SelectedIndex
        pRetVal = MDBUpdateUser()
        ' On failure the list is not reloaded and the controls keep the edited values.
        If pRetVal = eRetCode.failed Then
            '失敗はMDB専用サブルーチンでメッセージは吐けれれている
        Else
            '----------------------------------------------------------------------------
            ' データベース読込中
            '----------------------------------------------------------------------------
            Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "読込中です...", 3)
            ' MDBGetUserList resets mbolEvents to False on exit, so the reselection below does
            ' raise SelectedIndexChanged and refills the details from the freshly read row.
            Call MDBGetUserList()
            Try
                ' The catch swallows an out-of-range index, for example when the reload failed and
                ' left the list empty. A value of -1 is accepted and just leaves nothing selected.
                lstUser.SelectedIndex = lngIndex
            Catch ex As Exception

            End Try
        End If

        Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)
        Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "保存中です...", 3)
        ' Also needed on the failure path, where MDBGetUserList never ran to clear the flag.
        mbolEvents = False
    End Sub

    Private Sub lstUser_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstUser.SelectedIndexChanged
        Dim strBuff() As String = Nothing

        If mbolEvents = True Then
            Exit Sub
        End If

        If lstUser.SelectedIndex = -1 Then
            Exit Sub
        End If

        If lstUser.Text.Length = 0 Then
            Exit Sub
        End If

        ' Rows are built by MDBGetUserList as name, tab, permission text, tab, flag text, with
        ' name and permission right-padded to 25 characters. That padding is why each part is
        ' trimmed before it is compared.
        strBuff = lstUser.Text.Trim.Split(ControlChars.Tab)
        ' A row not in the three-part shape is ignored, leaving the previous user's details on
        ' screen.
        If strBuff.Length <> 3 Then
            Exit Sub
        End If

        lblUserName.Text = strBuff(0).Trim
        ' Every branch checks rdoUser first and then the target button. The buttons share panBody,
        ' so setting the later one to True unchecks the others. Text that matches none of the four
        ' leaves the previous user's buttons unchanged.
        Select Case strBuff(1).Trim
            Case pMSG_00一般利用
                rdoUser.Checked = True
                rdoSave.Checked = False
                rdoAdmin.Checked = False
                rdoInvalid.Checked = False
            Case pMSG_03保存設定可
                rdoUser.Checked = True
                rdoSave.Checked = True
                rdoAdmin.Checked = False
                rdoInvalid.Checked = False
            Case pMSG_09管理者
                rdoUser.Checked = True
                rdoSave.Checked = False
                rdoAdmin.Checked = True
                rdoInvalid.Checked = False
            Case pMSG_99利用不可
                rdoUser.Checked = True
                rdoSave.Checked = False
                rdoAdmin.Checked = False
                rdoInvalid.Checked = True
        End Select

        ' Only the exact valid text clears the checkbox. Any other third part, including the
        ' invalid text, checks it.
        If strBuff(2).Trim = pMSG_有効 Then
            chkInvalid.Checked = False
        Else
            chkInvalid.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' A grey background with white text marks rows whose text contains the invalid label. Selected
    ''' rows and valid rows keep the normal colours, so the selection highlight stays visible.
    ''' </summary>
    Private Sub lstUser_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstUser.DrawItem
        ' 空欄選択による、文字列空白の時に文字列表記される現象を防ぐ
        If e.Index = -1 Then Exit Sub
        ' 表示文字列を取得
        Try
            Dim itemBrush As System.Drawing.SolidBrush = New SolidBrush(lstUser.ForeColor)
            Dim itemText As String = CStr(lstUser.Items.Item(e.Index))


            e.DrawBackground()

            ' The empty first branch means the row is drawn normally. Note that the search covers
            ' the whole row text, not only the third column.
            If itemText.IndexOf(pMSG_無効) = -1 Or (e.State And DrawItemState.Selected) <> 0 Then

            ElseIf itemText.IndexOf(pMSG_無効) > -1 Then
                itemBrush.Color = Color.White
                e.Graphics.FillRectangle(Brushes.Gray, _
                            New RectangleF(e.Bounds.X, e.Bounds.Y, _
                            e.Bounds.Width, e.Bounds.Height))
            End If

            e.Graphics.DrawString(itemText, _
               e.Font, _
               itemBrush, _
               New RectangleF(e.Bounds.X, e.Bounds.Y, _
                              e.Bounds.Width, e.Bounds.Height))
            itemBrush.Dispose()

            e.DrawFocusRectangle()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub rdoUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles rdoUpdate.CheckedChanged
        If rdoUser.Checked Then
            rdoUpdate.BackColor = System.Drawing.Color.LightGreen
        Else
            rdoUpdate.BackColor = BackColor
        End If
    End Sub

    ''' <summary>
    ''' Each choice control turns light green while on and reverts to the form's BackColor when off,
    ''' so the current setting stands out.
    ''' </summary>
    Private Sub rdoUser_CheckedChanged(sender As Object, e As EventArgs) Handles rdoUser.CheckedChanged
        If rdoUser.Checked Then
            rdoUser.BackColor = System.Drawing.Color.LightGreen
        Else
            rdoUser.BackColor = BackColor
        End If

    End Sub

    Private Sub rdoSave_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSave.CheckedChanged
        If rdoSave.Checked Then
            rdoSave.BackColor = System.Drawing.Color.LightGreen
        Else
            rdoSave.BackColor = BackColor
        End If

    End Sub
    Private Sub rdoAdmin_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAdmin.CheckedChanged
        If rdoAdmin.Checked Then
            rdoAdmin.BackColor = System.Drawing.Color.LightGreen
        Else
            rdoAdmin.BackColor = BackColor
        End If

    End Sub


    Private Sub rdoInvalid_CheckedChanged(sender As Object, e As EventArgs) Handles rdoInvalid.CheckedChanged
        If rdoInvalid.Checked Then
            rdoInvalid.BackColor = System.Drawing.Color.LightGreen
        Else
            rdoInvalid.BackColor = BackColor
        End If

    End Sub

    Private Sub chkInvalid_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvalid.CheckedChanged
        If chkInvalid.Checked Then
            chkInvalid.BackColor = System.Drawing.Color.LightGreen
        Else
            chkInvalid.BackColor = BackColor
        End If

    End Sub

    ''' <summary>
    ''' データベースユーザーリスト取得
    ''' </summary>
    Private Function MDBGetUserList() As eRetCode
        ' Starts as failed and becomes ok only after the reader has been read to the end without
        ' an exception.
        Dim lngRetCode As eRetCode = eRetCode.failed
        Dim objCommand As OleDbCommand = New OleDbCommand
        Dim objDR As OleDbDataReader = Nothing
        Dim strSQL As String = ""
        Dim strError As String = ""
        Dim strBuff As String = ""
        Dim strTypeInfo As String = ""
        Dim blnNoDisp As Boolean = False
        ' This width is used to pad the name and permission text so the tab-separated columns line
        ' up. The padding is trimmed off again when a row is parsed.
        Dim intCol2Offset As Integer = 25

        ' Clearing can raise SelectedIndexChanged. The -1 check in that handler makes this
        ' harmless even before mbolEvents is set.
        lstUser.Items.Clear()
        mbolEvents = True

        '----------------------------------------------------------------------------
        ' データベース取得
        '----------------------------------------------------------------------------
        Try
            objCommand.Connection = pDBConn

            strSQL = "Select "
            strSQL &= "  *"
            strSQL &= "  From M_USER m"
            ' Sorts by the first column of M_USER as returned by the wildcard select.
            strSQL &= " Order by 1"
            objCommand.CommandText = strSQL
            objDR = objCommand.ExecuteReader
            If objDR.HasRows Then

                Do While objDR.Read
                    blnNoDisp = False
                    '----------------------------------------------------------
                    ' 取得値の編集/判定
                    '----------------------------------------------------------
                    'データベース値入力
                    strBuff = pAddRightSpace(pIn2String(objDR.Item("user_name"), False, "", False), intCol2Offset)

                    '権限区分の翻訳
                    Select Case pIn2Number(objDR.Item("権限区分"))
                        Case enumKengen.e00User '一般利用
                            strTypeInfo = pAddRightSpace(pMSG_00一般利用, intCol2Offset)
                            blnNoDisp = True
                        Case enumKengen.e03Master '保存設定可
                            strTypeInfo = pAddRightSpace(pMSG_03保存設定可, intCol2Offset)
                        Case enumKengen.e09Admin '管理者
                            strTypeInfo = pAddRightSpace(pMSG_09管理者, intCol2Offset)
                        Case enumKengen.e99無効 '割当利用不可
                            strTypeInfo = pAddRightSpace(pMSG_99利用不可, intCol2Offset)
                    End Select

                    strBuff &= vbTab & strTypeInfo

                    ' Any flag value other than pINT_有効 is shown with the invalid text, which also
                    ' triggers the grey drawing in lstUser_DrawItem.
                    If pIn2Number(objDR.Item("有効無効フラグ")) = pINT_有効 Then
                        strBuff &= vbTab & pMSG_有効
                    Else
                        strBuff &= vbTab & pMSG_無効
                    End If

                    '----------------------------------------------------------------
                    ' ListBoxに値設定
                    '----------------------------------------------------------------
                    lstUser.Items.Add(strBuff)

                Loop
            End If

            ' The Finally block closes the reader as well, covering the path where ExecuteReader
            ' succeeded but Read threw.
            objDR.Close()
            '----------------------------------------------------------
            ' 正常終了
            '----------------------------------------------------------
            lngRetCode = eRetCode.ok

        Catch ex As Exception
            strError = "MDBGetUSBInfo.でエラーがありました."
            strError &= vbCrLf & " " & ex.Message

            strError &= vbCrLf & "でエラーがありました."
            ' Neither caller checks the returned code, so this message box is the only sign of a
            ' failed load. The list then holds only the rows added before the error.
            MessageBox.Show(Me, strError, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If objDR IsNot Nothing Then objDR.Close()
            objCommand.Dispose()
            objCommand = Nothing
        End Try
        ' Cleared on both success and failure, which also releases the flag held by
        ' cmdUpdate_Click.
        mbolEvents = False
        Return lngRetCode

    End Function

    ''' <summary>
    ''' ユーザーの権限区分と有効無効フラグをデータベースに更新する.
    ''' </summary>
    Private Function MDBUpdateUser() As eRetCode
        Dim lngRetCode As eRetCode = eRetCode.failed
        Dim objCommand As OleDbCommand = New OleDbCommand
        Dim strSQL As String = ""
        Dim strError As String = ""
        ' The update key is the name shown in lblUserName, which is the trimmed first column of
        ' the selected row, or empty after SetDefaultBody.
        Dim strUserName As String = lblUserName.Text.Trim

        '----------------------------------------------------------------------------
        ' データベース更新
        '----------------------------------------------------------------------------
        Try
            objCommand.Connection = pDBConn

            strSQL = " UpDate M_USER"
            strSQL &= " Set "

            '--------------------------------------------------------------------------
            ' 権限区分(int) 0:一般, 3:保存設定可, 9:管理者, 99:利用不可
            '--------------------------------------------------------------------------
            If rdoUser.Checked Then
                strSQL &= "  権限区分 = " & CInt(enumKengen.e00User).ToString
            ElseIf rdoSave.Checked Then
                strSQL &= "  権限区分 = " & CInt(enumKengen.e03Master).ToString
            Else
                If rdoAdmin.Checked Then
                    strSQL &= "  権限区分 = " & CInt(enumKengen.e09Admin).ToString
                Else
                    strSQL &= "  権限区分 = " & CInt(enumKengen.e99無効).ToString
                End If
            End If

            '--------------------------------------------------------------------------
            ' 有効無効フラグ
            '--------------------------------------------------------------------------
            If chkInvalid.Checked = False Then
                strSQL &= " ,有効無効フラグ = " & pINT_有効.ToString
            Else
                strSQL &= " ,有効無効フラグ = " & pINT_無効.ToString
            End If


            strSQL &= " ,upd_ymd         = '" & Format(Now(), pFORMAT_YMDHMS) & "' "
            ' OleDb matches positional ? markers by order, not by the @ names. The three
            ' AddWithValue calls below must therefore stay in marker order: computer, user, then
            ' the Where name.
            strSQL &= " ,upd_computer    = ? "
            strSQL &= " ,upd_username    = ? "


            strSQL &= " Where user_name = ? "

            objCommand.CommandText = strSQL
            objCommand.Parameters.AddWithValue("@upd_computer", pComputerName)
            objCommand.Parameters.AddWithValue("@upd_username", pUserName)
            objCommand.Parameters.AddWithValue("@user_name", strUserName)
            ' The affected-row count is not checked, so a name that matches no row still returns
            ' ok.
            objCommand.ExecuteNonQuery()

            lngRetCode = eRetCode.ok

        Catch ex As Exception
            strError = "MDBUpdateUser.でエラーがありました."
            strError &= vbCrLf & " " & ex.Message

            strError &= vbCrLf & "でエラーがありました."
            MessageBox.Show(Me, strError, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            objCommand.Dispose()
            objCommand = Nothing
        End Try
        Return lngRetCode

    End Function

    ''' <summary>
    ''' Unchecking each control raises its CheckedChanged handler, which resets its colour to the
    ''' form's BackColor.
    ''' </summary>
    Private Sub SetDefaultBody()
        lblUserName.Text = ""
        rdoAdmin.Checked = False
        rdoUser.Checked = False
        rdoSave.Checked = False
        rdoInvalid.Checked = False
        chkInvalid.Checked = False

    End Sub

End Class
