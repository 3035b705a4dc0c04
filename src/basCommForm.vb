''' <summary>
''' フォーム共通: 設定の保存/取得, コマンドボタンの使用可否, メッセージラベル.
''' </summary>
Module basCommForm

    '----------------------------------------------------------------------
    ' フォームの設定を保存(eSave)/取得(eGet)する.
    '   rSize: 大きさ, rLocation: 位置. rReserve2, rReserve4～8 は予備 (未使用).
    Public Sub pGetSaveFormSetting(ByVal rGetSave As basComm.eGetSave, ByVal rForm As Form,
                                   ByVal rSize As Boolean, ByVal rReserve2 As Boolean, ByVal rLocation As Boolean,
                                   ByVal rReserve4 As Boolean, ByVal rReserve5 As Boolean, ByVal rReserve6 As Boolean,
                                   ByVal rReserve7 As Boolean, ByVal rReserve8 As Boolean)
        ' 保存先: アプリ名\フォーム名.
        Dim rApp As String = Application.ProductName
        ' Values are keyed by the product name and the form's Name, so two forms share saved size
        ' and place only when their Name matches.
        Dim rSection As String = rForm.Name

        ' Any rGetSave other than eSave is treated as a read.
        If rGetSave = basComm.eGetSave.eSave Then
            If rSize Then
                SaveSetting(rApp, rSection, "Width", rForm.Width.ToString)
                SaveSetting(rApp, rSection, "Height", rForm.Height.ToString)
            End If
            If rLocation Then
                SaveSetting(rApp, rSection, "Left", rForm.Left.ToString)
                SaveSetting(rApp, rSection, "Top", rForm.Top.ToString)
            End If
        Else
            ' 保存が無ければ今の値のまま.
            If rSize Then
                ' The current size is passed as the default, so a form with nothing stored keeps
                ' the size it already has.
                rForm.Width = CInt(GetSetting(rApp, rSection, "Width", rForm.Width.ToString))
                rForm.Height = CInt(GetSetting(rApp, rSection, "Height", rForm.Height.ToString))
            End If
            If rLocation Then
                ' StartPosition must be Manual before Left and Top are set; otherwise, when the
                ' form is first shown, its start position would replace the restored location.
                rForm.StartPosition = FormStartPosition.Manual
                rForm.Left = CInt(GetSetting(rApp, rSection, "Left", rForm.Left.ToString))
                rForm.Top = CInt(GetSetting(rApp, rSection, "Top", rForm.Top.ToString))
            End If
        End If
    End Sub

    '----------------------------------------------------------------------
    ' コマンドボタンの使用可否. rAllControls で全コントロール, rRefresh で再描画.
    Public Sub pEnabledCommandBoutton(ByVal rForm As Form, ByVal rEnabled As Boolean, ByVal rAllControls As Boolean, ByVal rRefresh As Boolean)
        ' The walk starts at the form itself, so every control on it is reached, including those
        ' nested in containers.
        mEnabledControls(rForm, rEnabled, rAllControls)
        If rRefresh Then rForm.Refresh()
    End Sub

    Private Sub mEnabledControls(ByVal rParent As Control, ByVal rEnabled As Boolean, ByVal rAllControls As Boolean)
        For Each rControl As Control In rParent.Controls
            ' With rAllControls each direct child is switched, and a disabled container disables
            ' what it holds, so no recursion is needed; otherwise only Buttons change, and
            ' non-button containers are searched for nested buttons.
            If rAllControls OrElse TypeOf rControl Is Button Then
                rControl.Enabled = rEnabled
            ElseIf rControl.HasChildren Then
                ' パネルの中のボタン.
                mEnabledControls(rControl, rEnabled, rAllControls)
            End If
        Next
    End Sub

    '----------------------------------------------------------------------
    ' メッセージラベルの表示/非表示. 表示後 rWait ミリ秒, 描画を待つ.
    Public Sub pShowMessageLabel(ByVal rForm As Form, ByVal rLabel As Label, ByVal rVisible As Boolean, ByVal rMessage As String, ByVal rWait As Long)
        ' Hiding runs the same steps as showing: the text is still replaced, the label is centred
        ' and the wait still happens.
        rLabel.Text = rMessage
        ' フォームの中央に置く.
        rLabel.Left = (rForm.ClientSize.Width - rLabel.Width) \ 2
        ' Width is read after the new text is set, so an AutoSize label is centred on the width
        ' that fits the new message.
        rLabel.Visible = rVisible
        ' Refresh paints the label at once, before the wait, so the message is on screen even if
        ' the caller then blocks the UI thread.
        rLabel.Refresh()
        basCommNet4.pSleepDoEvents(rWait)
    End Sub

End Module
