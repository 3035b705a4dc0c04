<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserMnt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserMnt))
        Me.objStatus = New System.Windows.Forms.StatusStrip()
        Me.lblMessageStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rdoUpdate = New System.Windows.Forms.RadioButton()
        Me.rdoNew = New System.Windows.Forms.RadioButton()
        Me.panBody = New System.Windows.Forms.Panel()
        Me.rdoSave = New System.Windows.Forms.RadioButton()
        Me.rdoInvalid = New System.Windows.Forms.RadioButton()
        Me.rdoUser = New System.Windows.Forms.RadioButton()
        Me.rdoAdmin = New System.Windows.Forms.RadioButton()
        Me.chkInvalid = New System.Windows.Forms.CheckBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblModeNew = New System.Windows.Forms.Label()
        Me.lblModeRef = New System.Windows.Forms.Label()
        Me.lblModeUpdate = New System.Windows.Forms.Label()
        Me.lblModeDelete = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lstUser = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.objStatus.SuspendLayout()
        Me.panBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'objStatus
        '
        Me.objStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessageStatus})
        Me.objStatus.Location = New System.Drawing.Point(0, 430)
        Me.objStatus.Name = "objStatus"
        Me.objStatus.Size = New System.Drawing.Size(496, 22)
        Me.objStatus.TabIndex = 2
        Me.objStatus.Text = "StatusStrip1"
        '
        'lblMessageStatus
        '
        Me.lblMessageStatus.BackColor = System.Drawing.Color.Green
        Me.lblMessageStatus.ForeColor = System.Drawing.Color.White
        Me.lblMessageStatus.Name = "lblMessageStatus"
        Me.lblMessageStatus.Size = New System.Drawing.Size(12, 17)
        Me.lblMessageStatus.Text = "-"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(11, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(232, 13)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "ユーザーを選択し、権限を設定してください。"
        '
        'rdoUpdate
        '
        Me.rdoUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.rdoUpdate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoUpdate.Location = New System.Drawing.Point(71, 6)
        Me.rdoUpdate.Name = "rdoUpdate"
        Me.rdoUpdate.Size = New System.Drawing.Size(59, 25)
        Me.rdoUpdate.TabIndex = 87
        Me.rdoUpdate.Text = "更新"
        Me.rdoUpdate.UseVisualStyleBackColor = False
        '
        'rdoNew
        '
        Me.rdoNew.BackColor = System.Drawing.SystemColors.Control
        Me.rdoNew.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoNew.Location = New System.Drawing.Point(7, 6)
        Me.rdoNew.Name = "rdoNew"
        Me.rdoNew.Size = New System.Drawing.Size(59, 25)
        Me.rdoNew.TabIndex = 86
        Me.rdoNew.Text = "新規"
        Me.rdoNew.UseVisualStyleBackColor = False
        '
        'panBody
        '
        Me.panBody.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBody.Controls.Add(Me.rdoSave)
        Me.panBody.Controls.Add(Me.rdoInvalid)
        Me.panBody.Controls.Add(Me.rdoUser)
        Me.panBody.Controls.Add(Me.rdoAdmin)
        Me.panBody.Controls.Add(Me.chkInvalid)
        Me.panBody.Controls.Add(Me.lblUserName)
        Me.panBody.Controls.Add(Me.Label1)
        Me.panBody.Controls.Add(Me.cmdUpdate)
        Me.panBody.Controls.Add(Me.cmdCancel)
        Me.panBody.Controls.Add(Me.lblModeNew)
        Me.panBody.Controls.Add(Me.lblModeRef)
        Me.panBody.Controls.Add(Me.lblModeUpdate)
        Me.panBody.Controls.Add(Me.lblModeDelete)
        Me.panBody.Location = New System.Drawing.Point(7, 43)
        Me.panBody.Name = "panBody"
        Me.panBody.Size = New System.Drawing.Size(480, 129)
        Me.panBody.TabIndex = 85
        '
        'rdoSave
        '
        Me.rdoSave.BackColor = System.Drawing.SystemColors.Control
        Me.rdoSave.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoSave.Location = New System.Drawing.Point(118, 47)
        Me.rdoSave.Name = "rdoSave"
        Me.rdoSave.Size = New System.Drawing.Size(95, 25)
        Me.rdoSave.TabIndex = 85
        Me.rdoSave.Text = "保存設定可"
        Me.rdoSave.UseVisualStyleBackColor = False
        '
        'rdoInvalid
        '
        Me.rdoInvalid.BackColor = System.Drawing.SystemColors.Control
        Me.rdoInvalid.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoInvalid.Location = New System.Drawing.Point(284, 47)
        Me.rdoInvalid.Name = "rdoInvalid"
        Me.rdoInvalid.Size = New System.Drawing.Size(86, 25)
        Me.rdoInvalid.TabIndex = 82
        Me.rdoInvalid.Text = "利用不可"
        Me.rdoInvalid.UseVisualStyleBackColor = False
        '
        'rdoUser
        '
        Me.rdoUser.BackColor = System.Drawing.SystemColors.Control
        Me.rdoUser.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoUser.Location = New System.Drawing.Point(29, 47)
        Me.rdoUser.Name = "rdoUser"
        Me.rdoUser.Size = New System.Drawing.Size(86, 25)
        Me.rdoUser.TabIndex = 81
        Me.rdoUser.Text = "一般利用"
        Me.rdoUser.UseVisualStyleBackColor = False
        '
        'rdoAdmin
        '
        Me.rdoAdmin.BackColor = System.Drawing.SystemColors.Control
        Me.rdoAdmin.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAdmin.Location = New System.Drawing.Point(217, 47)
        Me.rdoAdmin.Name = "rdoAdmin"
        Me.rdoAdmin.Size = New System.Drawing.Size(64, 25)
        Me.rdoAdmin.TabIndex = 80
        Me.rdoAdmin.Text = "管理者"
        Me.rdoAdmin.UseVisualStyleBackColor = False
        '
        'chkInvalid
        '
        Me.chkInvalid.AutoSize = True
        Me.chkInvalid.Location = New System.Drawing.Point(117, 85)
        Me.chkInvalid.Name = "chkInvalid"
        Me.chkInvalid.Size = New System.Drawing.Size(52, 17)
        Me.chkInvalid.TabIndex = 73
        Me.chkInvalid.Text = "無効"
        Me.chkInvalid.UseVisualStyleBackColor = True
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Navy
        Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserName.ForeColor = System.Drawing.Color.White
        Me.lblUserName.Location = New System.Drawing.Point(117, 7)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(166, 24)
        Me.lblUserName.TabIndex = 71
        Me.lblUserName.Text = "-"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "ユーザー名"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdUpdate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdUpdate.Location = New System.Drawing.Point(395, 3)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(76, 30)
        Me.cmdUpdate.TabIndex = 58
        Me.cmdUpdate.TabStop = False
        Me.cmdUpdate.Text = "更新"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Silver
        Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(312, 3)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 30)
        Me.cmdCancel.TabIndex = 61
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "クリア"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lblModeNew
        '
        Me.lblModeNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblModeNew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModeNew.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModeNew.ForeColor = System.Drawing.Color.Black
        Me.lblModeNew.Location = New System.Drawing.Point(414, 93)
        Me.lblModeNew.Name = "lblModeNew"
        Me.lblModeNew.Size = New System.Drawing.Size(64, 26)
        Me.lblModeNew.TabIndex = 66
        Me.lblModeNew.Text = "新規"
        Me.lblModeNew.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblModeRef
        '
        Me.lblModeRef.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblModeRef.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModeRef.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModeRef.ForeColor = System.Drawing.Color.Black
        Me.lblModeRef.Location = New System.Drawing.Point(392, 37)
        Me.lblModeRef.Name = "lblModeRef"
        Me.lblModeRef.Size = New System.Drawing.Size(64, 26)
        Me.lblModeRef.TabIndex = 69
        Me.lblModeRef.Text = "参照"
        Me.lblModeRef.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblModeUpdate
        '
        Me.lblModeUpdate.BackColor = System.Drawing.Color.Blue
        Me.lblModeUpdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModeUpdate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModeUpdate.ForeColor = System.Drawing.Color.White
        Me.lblModeUpdate.Location = New System.Drawing.Point(414, 47)
        Me.lblModeUpdate.Name = "lblModeUpdate"
        Me.lblModeUpdate.Size = New System.Drawing.Size(64, 26)
        Me.lblModeUpdate.TabIndex = 67
        Me.lblModeUpdate.Text = "更新"
        Me.lblModeUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblModeDelete
        '
        Me.lblModeDelete.BackColor = System.Drawing.Color.Silver
        Me.lblModeDelete.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModeDelete.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModeDelete.ForeColor = System.Drawing.Color.Black
        Me.lblModeDelete.Location = New System.Drawing.Point(392, 85)
        Me.lblModeDelete.Name = "lblModeDelete"
        Me.lblModeDelete.Size = New System.Drawing.Size(64, 26)
        Me.lblModeDelete.TabIndex = 68
        Me.lblModeDelete.Text = "削除"
        Me.lblModeDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Yellow
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(110, 280)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(412, 31)
        Me.lblMessage.TabIndex = 84
        Me.lblMessage.Text = "-"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Gray
        Me.cmdClose.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(427, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 30)
        Me.cmdClose.TabIndex = 81
        Me.cmdClose.TabStop = False
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'lstUser
        '
        Me.lstUser.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstUser.FormattingEnabled = True
        Me.lstUser.Location = New System.Drawing.Point(7, 199)
        Me.lstUser.Name = "lstUser"
        Me.lstUser.Size = New System.Drawing.Size(480, 225)
        Me.lstUser.TabIndex = 82
        Me.lstUser.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(140, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(291, 13)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "※　アプリを起動することにより。ユーザーが追加されます"
        '
        'frmUserMnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 452)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rdoUpdate)
        Me.Controls.Add(Me.rdoNew)
        Me.Controls.Add(Me.panBody)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lstUser)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.objStatus)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserMnt"
        Me.Text = "ユーザーメンテ"
        Me.objStatus.ResumeLayout(False)
        Me.objStatus.PerformLayout()
        Me.panBody.ResumeLayout(False)
        Me.panBody.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents objStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessageStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents objToolTip As ToolTip
    Friend WithEvents Label3 As Label
    Friend WithEvents rdoUpdate As RadioButton
    Friend WithEvents rdoNew As RadioButton
    Friend WithEvents panBody As Panel
    Friend WithEvents rdoInvalid As RadioButton
    Friend WithEvents rdoUser As RadioButton
    Friend WithEvents rdoAdmin As RadioButton
    Friend WithEvents chkInvalid As CheckBox
    Friend WithEvents lblUserName As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdUpdate As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents lblModeNew As Label
    Friend WithEvents lblModeRef As Label
    Friend WithEvents lblModeUpdate As Label
    Friend WithEvents lblModeDelete As Label
    Friend WithEvents lblMessage As Label
    Friend WithEvents cmdClose As Button
    Friend WithEvents lstUser As ListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents rdoSave As RadioButton
End Class
