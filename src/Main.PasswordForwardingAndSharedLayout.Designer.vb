Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializePasswordForwardingAndSharedLayout()
        Me.cmbFoldersAccessRights.Items.AddRange(New Object() {"Owner", "PublishingEditor", "Editor", "PublishingAuthor", "Author", "NonEditingAuthor", "Reviewer", "Contributor", "AvailabilityOnly", "LimitedDetails", "None"})
        Me.cmbFoldersAccessRights.Location = New System.Drawing.Point(163, 236)
        Me.cmbFoldersAccessRights.Name = "cmbFoldersAccessRights"
        Me.cmbFoldersAccessRights.Size = New System.Drawing.Size(128, 21)
        Me.cmbFoldersAccessRights.TabIndex = 6
        '
        'btnFoldersApplyPermissions
        '
        Me.btnFoldersApplyPermissions.Location = New System.Drawing.Point(398, 267)
        Me.btnFoldersApplyPermissions.Name = "btnFoldersApplyPermissions"
        Me.btnFoldersApplyPermissions.Size = New System.Drawing.Size(172, 23)
        Me.btnFoldersApplyPermissions.TabIndex = 16
        Me.btnFoldersApplyPermissions.Text = "Apply Permission"
        Me.btnFoldersApplyPermissions.UseVisualStyleBackColor = True
        '
        'rdoFoldersRemove
        '
        Me.rdoFoldersRemove.AutoSize = True
        Me.rdoFoldersRemove.Location = New System.Drawing.Point(270, 270)
        Me.rdoFoldersRemove.Name = "rdoFoldersRemove"
        Me.rdoFoldersRemove.Size = New System.Drawing.Size(118, 17)
        Me.rdoFoldersRemove.TabIndex = 15
        Me.rdoFoldersRemove.TabStop = True
        Me.rdoFoldersRemove.Text = "Remove Permission"
        Me.rdoFoldersRemove.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.txtFoldersOutput)
        Me.GroupBox13.Location = New System.Drawing.Point(3, 291)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox13.Size = New System.Drawing.Size(568, 127)
        Me.GroupBox13.TabIndex = 15
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Result"
        '
        'txtFoldersOutput
        '
        Me.txtFoldersOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFoldersOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFoldersOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFoldersOutput.Location = New System.Drawing.Point(8, 21)
        Me.txtFoldersOutput.MaxLength = 0
        Me.txtFoldersOutput.Multiline = True
        Me.txtFoldersOutput.Name = "txtFoldersOutput"
        Me.txtFoldersOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtFoldersOutput.Size = New System.Drawing.Size(552, 98)
        Me.txtFoldersOutput.TabIndex = 0
        Me.txtFoldersOutput.WordWrap = False
        '
        'rdoFoldersGrant
        '
        Me.rdoFoldersGrant.AutoSize = True
        Me.rdoFoldersGrant.Checked = True
        Me.rdoFoldersGrant.Location = New System.Drawing.Point(11, 270)
        Me.rdoFoldersGrant.Name = "rdoFoldersGrant"
        Me.rdoFoldersGrant.Size = New System.Drawing.Size(104, 17)
        Me.rdoFoldersGrant.TabIndex = 13
        Me.rdoFoldersGrant.TabStop = True
        Me.rdoFoldersGrant.Text = "Grant Permission"
        Me.rdoFoldersGrant.UseVisualStyleBackColor = True
        '
        'btnFoldersGetFolderPermission
        '
        Me.btnFoldersGetFolderPermission.Location = New System.Drawing.Point(6, 234)
        Me.btnFoldersGetFolderPermission.Name = "btnFoldersGetFolderPermission"
        Me.btnFoldersGetFolderPermission.Size = New System.Drawing.Size(153, 23)
        Me.btnFoldersGetFolderPermission.TabIndex = 5
        Me.btnFoldersGetFolderPermission.Text = "Get Folder(s) Permission(s)"
        Me.btnFoldersGetFolderPermission.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(297, 3)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(106, 13)
        Me.Label50.TabIndex = 7
        Me.Label50.Text = "Identity of Trustee(s):"
        '
        'btnFoldersClearTrustee
        '
        Me.btnFoldersClearTrustee.Location = New System.Drawing.Point(445, 120)
        Me.btnFoldersClearTrustee.Name = "btnFoldersClearTrustee"
        Me.btnFoldersClearTrustee.Size = New System.Drawing.Size(125, 23)
        Me.btnFoldersClearTrustee.TabIndex = 10
        Me.btnFoldersClearTrustee.Text = "Clear"
        Me.btnFoldersClearTrustee.UseVisualStyleBackColor = True
        '
        'btnFoldersAddTrustee
        '
        Me.btnFoldersAddTrustee.Location = New System.Drawing.Point(300, 120)
        Me.btnFoldersAddTrustee.Name = "btnFoldersAddTrustee"
        Me.btnFoldersAddTrustee.Size = New System.Drawing.Size(137, 23)
        Me.btnFoldersAddTrustee.TabIndex = 9
        Me.btnFoldersAddTrustee.Text = "Add Selected User(s)"
        Me.btnFoldersAddTrustee.UseVisualStyleBackColor = True
        '
        'lstFoldersTrustee
        '
        Me.lstFoldersTrustee.FormattingEnabled = True
        Me.lstFoldersTrustee.HorizontalScrollbar = True
        Me.lstFoldersTrustee.Location = New System.Drawing.Point(300, 19)
        Me.lstFoldersTrustee.Name = "lstFoldersTrustee"
        Me.lstFoldersTrustee.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstFoldersTrustee.Size = New System.Drawing.Size(270, 95)
        Me.lstFoldersTrustee.TabIndex = 8
        '
        'lstFoldersUser
        '
        Me.lstFoldersUser.FormattingEnabled = True
        Me.lstFoldersUser.HorizontalScrollbar = True
        Me.lstFoldersUser.Location = New System.Drawing.Point(6, 71)
        Me.lstFoldersUser.Name = "lstFoldersUser"
        Me.lstFoldersUser.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFoldersUser.Size = New System.Drawing.Size(285, 160)
        Me.lstFoldersUser.TabIndex = 4
        '
        'btnFoldersGetFoldersUser
        '
        Me.btnFoldersGetFoldersUser.Location = New System.Drawing.Point(163, 45)
        Me.btnFoldersGetFoldersUser.Name = "btnFoldersGetFoldersUser"
        Me.btnFoldersGetFoldersUser.Size = New System.Drawing.Size(128, 23)
        Me.btnFoldersGetFoldersUser.TabIndex = 3
        Me.btnFoldersGetFoldersUser.Text = "Get Mailbox Folders"
        Me.btnFoldersGetFoldersUser.UseVisualStyleBackColor = True
        '
        'btnFoldersAddIdentity
        '
        Me.btnFoldersAddIdentity.Location = New System.Drawing.Point(6, 45)
        Me.btnFoldersAddIdentity.Name = "btnFoldersAddIdentity"
        Me.btnFoldersAddIdentity.Size = New System.Drawing.Size(153, 23)
        Me.btnFoldersAddIdentity.TabIndex = 2
        Me.btnFoldersAddIdentity.Text = "Add Selected User"
        Me.btnFoldersAddIdentity.UseVisualStyleBackColor = True
        '
        'txtFoldersIdentity
        '
        Me.txtFoldersIdentity.Location = New System.Drawing.Point(6, 19)
        Me.txtFoldersIdentity.Name = "txtFoldersIdentity"
        Me.txtFoldersIdentity.Size = New System.Drawing.Size(285, 20)
        Me.txtFoldersIdentity.TabIndex = 1
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(3, 3)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(81, 13)
        Me.Label48.TabIndex = 0
        Me.Label48.Text = "Identity of User:"
        '
        'PasswordReset
        '
        Me.PasswordReset.Controls.Add(Me.btnResetClear)
        Me.PasswordReset.Controls.Add(Me.Label10)
        Me.PasswordReset.Controls.Add(Me.lstResetIdentity)
        Me.PasswordReset.Controls.Add(Me.GroupBox4)
        Me.PasswordReset.Controls.Add(Me.btnResetPass)
        Me.PasswordReset.Controls.Add(Me.btnAddUserResetPass)
        Me.PasswordReset.Location = New System.Drawing.Point(4, 25)
        Me.PasswordReset.Name = "PasswordReset"
        Me.PasswordReset.Padding = New System.Windows.Forms.Padding(3)
        Me.PasswordReset.Size = New System.Drawing.Size(585, 453)
        Me.PasswordReset.TabIndex = 0
        Me.PasswordReset.Text = "Password Reset"
        Me.PasswordReset.UseVisualStyleBackColor = True
        '
        'btnResetClear
        '
        Me.btnResetClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetClear.Location = New System.Drawing.Point(162, 234)
        Me.btnResetClear.Name = "btnResetClear"
        Me.btnResetClear.Size = New System.Drawing.Size(125, 23)
        Me.btnResetClear.TabIndex = 3
        Me.btnResetClear.Text = "Clear"
        Me.btnResetClear.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Identity of User(s):"
        '
        'lstResetIdentity
        '
        Me.lstResetIdentity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstResetIdentity.FormattingEnabled = True
        Me.lstResetIdentity.HorizontalScrollbar = True
        Me.lstResetIdentity.Location = New System.Drawing.Point(17, 37)
        Me.lstResetIdentity.Name = "lstResetIdentity"
        Me.lstResetIdentity.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstResetIdentity.Size = New System.Drawing.Size(270, 173)
        Me.lstResetIdentity.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.chkResetPassStrongPass)
        Me.GroupBox4.Controls.Add(Me.chkResetPassNeverExpires)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.chkResetPassChangePassLogin)
        Me.GroupBox4.Controls.Add(Me.txtResetPass)
        Me.GroupBox4.Controls.Add(Me.chkResetPassDisplayPass)
        Me.GroupBox4.Location = New System.Drawing.Point(17, 263)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(270, 154)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Options"
        '
        'chkResetPassStrongPass
        '
        Me.chkResetPassStrongPass.AutoSize = True
        Me.chkResetPassStrongPass.Checked = True
        Me.chkResetPassStrongPass.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkResetPassStrongPass.Location = New System.Drawing.Point(9, 104)
        Me.chkResetPassStrongPass.Name = "chkResetPassStrongPass"
        Me.chkResetPassStrongPass.Size = New System.Drawing.Size(175, 17)
        Me.chkResetPassStrongPass.TabIndex = 4
        Me.chkResetPassStrongPass.Text = "Disable Strong Password Policy"
        Me.chkResetPassStrongPass.UseVisualStyleBackColor = True
        '
        'chkResetPassNeverExpires
        '
        Me.chkResetPassNeverExpires.AutoSize = True
        Me.chkResetPassNeverExpires.Checked = True
        Me.chkResetPassNeverExpires.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkResetPassNeverExpires.Location = New System.Drawing.Point(9, 81)
        Me.chkResetPassNeverExpires.Name = "chkResetPassNeverExpires"
        Me.chkResetPassNeverExpires.Size = New System.Drawing.Size(141, 17)
        Me.chkResetPassNeverExpires.TabIndex = 3
        Me.chkResetPassNeverExpires.Text = "Password Never Expires"
        Me.chkResetPassNeverExpires.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "New Password"
        '
        'chkResetPassChangePassLogin
        '
        Me.chkResetPassChangePassLogin.AutoSize = True
        Me.chkResetPassChangePassLogin.Location = New System.Drawing.Point(9, 127)
        Me.chkResetPassChangePassLogin.Name = "chkResetPassChangePassLogin"
        Me.chkResetPassChangePassLogin.Size = New System.Drawing.Size(229, 17)
        Me.chkResetPassChangePassLogin.TabIndex = 5
        Me.chkResetPassChangePassLogin.Text = "User must change Password at next Logon"
        Me.chkResetPassChangePassLogin.UseVisualStyleBackColor = True
        '
        'txtResetPass
        '
        Me.txtResetPass.Location = New System.Drawing.Point(9, 32)
        Me.txtResetPass.Name = "txtResetPass"
        Me.txtResetPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtResetPass.Size = New System.Drawing.Size(253, 20)
        Me.txtResetPass.TabIndex = 1
        '
        'chkResetPassDisplayPass
        '
        Me.chkResetPassDisplayPass.AutoSize = True
        Me.chkResetPassDisplayPass.Location = New System.Drawing.Point(9, 58)
        Me.chkResetPassDisplayPass.Name = "chkResetPassDisplayPass"
        Me.chkResetPassDisplayPass.Size = New System.Drawing.Size(109, 17)
        Me.chkResetPassDisplayPass.TabIndex = 2
        Me.chkResetPassDisplayPass.Text = "Display Password"
        Me.chkResetPassDisplayPass.UseVisualStyleBackColor = True
        '
        'btnResetPass
        '
        Me.btnResetPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetPass.Location = New System.Drawing.Point(17, 423)
        Me.btnResetPass.Name = "btnResetPass"
        Me.btnResetPass.Size = New System.Drawing.Size(270, 23)
        Me.btnResetPass.TabIndex = 5
        Me.btnResetPass.Text = "Reset User(s) Password(s)"
        Me.btnResetPass.UseVisualStyleBackColor = True
        '
        'btnAddUserResetPass
        '
        Me.btnAddUserResetPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddUserResetPass.Location = New System.Drawing.Point(17, 234)
        Me.btnAddUserResetPass.Name = "btnAddUserResetPass"
        Me.btnAddUserResetPass.Size = New System.Drawing.Size(139, 23)
        Me.btnAddUserResetPass.TabIndex = 2
        Me.btnAddUserResetPass.Text = "Add Selected User(s)"
        Me.btnAddUserResetPass.UseVisualStyleBackColor = True
        '
        'Forwarding
        '
        Me.Forwarding.Controls.Add(Me.btnGetAllFordwards)
        Me.Forwarding.Controls.Add(Me.btnFordwardApply)
        Me.Forwarding.Controls.Add(Me.GroupBox7)
        Me.Forwarding.Controls.Add(Me.btnForwardAddSMTPUser)
        Me.Forwarding.Controls.Add(Me.btnForwardAddIdentity)
        Me.Forwarding.Controls.Add(Me.chkForwardBothForwardMailbox)
        Me.Forwarding.Controls.Add(Me.rdoForwardDisable)
        Me.Forwarding.Controls.Add(Me.rdoForwardEnable)
        Me.Forwarding.Controls.Add(Me.txtForwardSMTP)
        Me.Forwarding.Controls.Add(Me.Label11)
        Me.Forwarding.Controls.Add(Me.txtForwardIdentity)
        Me.Forwarding.Controls.Add(Me.Label8)
        Me.Forwarding.Location = New System.Drawing.Point(4, 25)
        Me.Forwarding.Name = "Forwarding"
        Me.Forwarding.Padding = New System.Windows.Forms.Padding(3)
        Me.Forwarding.Size = New System.Drawing.Size(585, 453)
        Me.Forwarding.TabIndex = 5
        Me.Forwarding.Text = "Forwarding"
        Me.Forwarding.UseVisualStyleBackColor = True
        '
        'btnGetAllFordwards
        '
        Me.btnGetAllFordwards.Location = New System.Drawing.Point(393, 189)
        Me.btnGetAllFordwards.Name = "btnGetAllFordwards"
        Me.btnGetAllFordwards.Size = New System.Drawing.Size(181, 23)
        Me.btnGetAllFordwards.TabIndex = 11
        Me.btnGetAllFordwards.Text = "View All Current Forwards"
        Me.btnGetAllFordwards.UseVisualStyleBackColor = True
        '
        'btnFordwardApply
        '
        Me.btnFordwardApply.Location = New System.Drawing.Point(393, 134)
        Me.btnFordwardApply.Name = "btnFordwardApply"
        Me.btnFordwardApply.Size = New System.Drawing.Size(181, 23)
        Me.btnFordwardApply.TabIndex = 9
        Me.btnFordwardApply.Text = "Apply Forward"
        Me.btnFordwardApply.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.txtForwardOutput)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 217)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox7.Size = New System.Drawing.Size(579, 228)
        Me.GroupBox7.TabIndex = 10
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Result"
        '
        'txtForwardOutput
        '
        Me.txtForwardOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtForwardOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForwardOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtForwardOutput.Location = New System.Drawing.Point(8, 21)
        Me.txtForwardOutput.MaxLength = 0
        Me.txtForwardOutput.Multiline = True
        Me.txtForwardOutput.Name = "txtForwardOutput"
        Me.txtForwardOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtForwardOutput.Size = New System.Drawing.Size(563, 199)
        Me.txtForwardOutput.TabIndex = 0
        Me.txtForwardOutput.WordWrap = False
        '
        'btnForwardAddSMTPUser
        '
        Me.btnForwardAddSMTPUser.Location = New System.Drawing.Point(17, 134)
        Me.btnForwardAddSMTPUser.Name = "btnForwardAddSMTPUser"
        Me.btnForwardAddSMTPUser.Size = New System.Drawing.Size(183, 23)
        Me.btnForwardAddSMTPUser.TabIndex = 5
        Me.btnForwardAddSMTPUser.Text = "Add Selected User"
        Me.btnForwardAddSMTPUser.UseVisualStyleBackColor = True
        '
        'btnForwardAddIdentity
        '
        Me.btnForwardAddIdentity.Location = New System.Drawing.Point(17, 63)
        Me.btnForwardAddIdentity.Name = "btnForwardAddIdentity"
        Me.btnForwardAddIdentity.Size = New System.Drawing.Size(183, 23)
        Me.btnForwardAddIdentity.TabIndex = 2
        Me.btnForwardAddIdentity.Text = "Add Selected User"
        Me.btnForwardAddIdentity.UseVisualStyleBackColor = True
        '
        'chkForwardBothForwardMailbox
        '
        Me.chkForwardBothForwardMailbox.AutoSize = True
        Me.chkForwardBothForwardMailbox.Location = New System.Drawing.Point(17, 189)
        Me.chkForwardBothForwardMailbox.Name = "chkForwardBothForwardMailbox"
        Me.chkForwardBothForwardMailbox.Size = New System.Drawing.Size(307, 17)
        Me.chkForwardBothForwardMailbox.TabIndex = 8
        Me.chkForwardBothForwardMailbox.Text = "Deliver to both User-Mailbox and Forwarding SMTP-Mailbox"
        Me.chkForwardBothForwardMailbox.UseVisualStyleBackColor = True
        '
        'rdoForwardDisable
        '
        Me.rdoForwardDisable.AutoSize = True
        Me.rdoForwardDisable.Location = New System.Drawing.Point(148, 163)
        Me.rdoForwardDisable.Name = "rdoForwardDisable"
        Me.rdoForwardDisable.Size = New System.Drawing.Size(115, 17)
        Me.rdoForwardDisable.TabIndex = 7
        Me.rdoForwardDisable.Text = "Disable Forwarding"
        Me.rdoForwardDisable.UseVisualStyleBackColor = True
        '
        'rdoForwardEnable
        '
        Me.rdoForwardEnable.AutoSize = True
        Me.rdoForwardEnable.Checked = True
        Me.rdoForwardEnable.Location = New System.Drawing.Point(17, 163)
        Me.rdoForwardEnable.Name = "rdoForwardEnable"
        Me.rdoForwardEnable.Size = New System.Drawing.Size(113, 17)
        Me.rdoForwardEnable.TabIndex = 6
        Me.rdoForwardEnable.TabStop = True
        Me.rdoForwardEnable.Text = "Enable Forwarding"
        Me.rdoForwardEnable.UseVisualStyleBackColor = True
        '
        'txtForwardSMTP
        '
        Me.txtForwardSMTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForwardSMTP.Location = New System.Drawing.Point(17, 108)
        Me.txtForwardSMTP.Name = "txtForwardSMTP"
        Me.txtForwardSMTP.Size = New System.Drawing.Size(372, 20)
        Me.txtForwardSMTP.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 92)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(134, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Forwarding SMTP-Mailbox:"
        '
        'txtForwardIdentity
        '
        Me.txtForwardIdentity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForwardIdentity.Location = New System.Drawing.Point(17, 37)
        Me.txtForwardIdentity.Name = "txtForwardIdentity"
        Me.txtForwardIdentity.Size = New System.Drawing.Size(372, 20)
        Me.txtForwardIdentity.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Identity of User:"
        '
        'SharedMailbox
        '
        Me.SharedMailbox.Controls.Add(Me.TabControl3)
        Me.SharedMailbox.Location = New System.Drawing.Point(4, 25)
        Me.SharedMailbox.Name = "SharedMailbox"
        Me.SharedMailbox.Padding = New System.Windows.Forms.Padding(3)
        Me.SharedMailbox.Size = New System.Drawing.Size(585, 453)
        Me.SharedMailbox.TabIndex = 6
        Me.SharedMailbox.Text = "Shared Mailbox"
        Me.SharedMailbox.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl3.Controls.Add(Me.TabPage1)
        Me.TabControl3.Controls.Add(Me.TabPage4)
        Me.TabControl3.Controls.Add(Me.TabPage2)
        Me.TabControl3.Controls.Add(Me.TabPage3)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(3, 3)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(579, 447)
        Me.TabControl3.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox10)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(571, 418)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Create"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.txtSharedStep1Output)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 272)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox10.Size = New System.Drawing.Size(568, 146)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Result"
        '
        'txtSharedStep1Output
        '
        Me.txtSharedStep1Output.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSharedStep1Output.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSharedStep1Output.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSharedStep1Output.Location = New System.Drawing.Point(8, 21)
        Me.txtSharedStep1Output.MaxLength = 0
        Me.txtSharedStep1Output.Multiline = True
        Me.txtSharedStep1Output.Name = "txtSharedStep1Output"
        Me.txtSharedStep1Output.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSharedStep1Output.Size = New System.Drawing.Size(552, 117)
        Me.txtSharedStep1Output.TabIndex = 0
        Me.txtSharedStep1Output.WordWrap = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkSharedHideFromAddressList)
        Me.GroupBox9.Controls.Add(Me.btnSharedStep1CreateDistriGroup)
        Me.GroupBox9.Controls.Add(Me.txtSharedStep1NewDistriIdentitySMTP)
        Me.GroupBox9.Controls.Add(Me.Label33)
        Me.GroupBox9.Controls.Add(Me.txtSharedStep1NewDistriGroup)
        Me.GroupBox9.Controls.Add(Me.Label34)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 143)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(568, 130)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Create New Security-DistribitionGroup"
        '
        'chkSharedHideFromAddressList
        '
        Me.chkSharedHideFromAddressList.AutoSize = True
        Me.chkSharedHideFromAddressList.Checked = True
        Me.chkSharedHideFromAddressList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSharedHideFromAddressList.Location = New System.Drawing.Point(6, 101)
        Me.chkSharedHideFromAddressList.Name = "chkSharedHideFromAddressList"
        Me.chkSharedHideFromAddressList.Size = New System.Drawing.Size(126, 17)
        Me.chkSharedHideFromAddressList.TabIndex = 4
        Me.chkSharedHideFromAddressList.Text = "Hide from address list"
        Me.chkSharedHideFromAddressList.UseVisualStyleBackColor = True
        '
        'btnSharedStep1CreateDistriGroup
        '
        Me.btnSharedStep1CreateDistriGroup.Location = New System.Drawing.Point(365, 101)
        Me.btnSharedStep1CreateDistriGroup.Name = "btnSharedStep1CreateDistriGroup"
        Me.btnSharedStep1CreateDistriGroup.Size = New System.Drawing.Size(181, 23)
        Me.btnSharedStep1CreateDistriGroup.TabIndex = 5
        Me.btnSharedStep1CreateDistriGroup.Text = "Create New DistributionGroup"
        Me.btnSharedStep1CreateDistriGroup.UseVisualStyleBackColor = True
        '
        'txtSharedStep1NewDistriIdentitySMTP
        '
        Me.txtSharedStep1NewDistriIdentitySMTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSharedStep1NewDistriIdentitySMTP.Location = New System.Drawing.Point(6, 71)
        Me.txtSharedStep1NewDistriIdentitySMTP.Name = "txtSharedStep1NewDistriIdentitySMTP"
        Me.txtSharedStep1NewDistriIdentitySMTP.Size = New System.Drawing.Size(351, 20)
        Me.txtSharedStep1NewDistriIdentitySMTP.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(3, 55)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(422, 13)
        Me.Label33.TabIndex = 2
        Me.Label33.Text = "Enter a Primary SMTP address for the new DistributionGroup (e.g. infoDG@domain.co" & _
            "m)"
        '
        'txtSharedStep1NewDistriGroup
        '
        Me.txtSharedStep1NewDistriGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSharedStep1NewDistriGroup.Location = New System.Drawing.Point(6, 32)
        Me.txtSharedStep1NewDistriGroup.Name = "txtSharedStep1NewDistriGroup"
        Me.txtSharedStep1NewDistriGroup.Size = New System.Drawing.Size(351, 20)
        Me.txtSharedStep1NewDistriGroup.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(275, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Enter a Name for the new DistributionGroup (e.g. infoDG)"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtSharedStep1NewAlias)
        Me.GroupBox8.Controls.Add(Me.Label43)
        Me.GroupBox8.Controls.Add(Me.btnSharedStep1CreateShared)
        Me.GroupBox8.Controls.Add(Me.txtSharedStep1NewFriendly)
        Me.GroupBox8.Controls.Add(Me.Label32)
        Me.GroupBox8.Controls.Add(Me.txtSharedStep1NewIdentity)
        Me.GroupBox8.Controls.Add(Me.Label31)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(568, 138)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Create New Shared Mailbox"
        '
        'txtSharedStep1NewAlias
        '
        Me.txtSharedStep1NewAlias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSharedStep1NewAlias.Location = New System.Drawing.Point(6, 71)
        Me.txtSharedStep1NewAlias.Name = "txtSharedStep1NewAlias"
        Me.txtSharedStep1NewAlias.Size = New System.Drawing.Size(351, 20)
        Me.txtSharedStep1NewAlias.TabIndex = 3
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(3, 55)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(245, 13)
        Me.Label43.TabIndex = 2
        Me.Label43.Text = "Enter a Alias for the new Shared Mailbox (e.g. info)"
        '
        'btnSharedStep1CreateShared
        '
        Me.btnSharedStep1CreateShared.Location = New System.Drawing.Point(365, 108)
        Me.btnSharedStep1CreateShared.Name = "btnSharedStep1CreateShared"
        Me.btnSharedStep1CreateShared.Size = New System.Drawing.Size(181, 23)
        Me.btnSharedStep1CreateShared.TabIndex = 6
        Me.btnSharedStep1CreateShared.Text = "Create New Shared Mailbox"
        Me.btnSharedStep1CreateShared.UseVisualStyleBackColor = True
        '
        'txtSharedStep1NewFriendly
        '
        Me.txtSharedStep1NewFriendly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSharedStep1NewFriendly.Location = New System.Drawing.Point(6, 110)
        Me.txtSharedStep1NewFriendly.Name = "txtSharedStep1NewFriendly"
        Me.txtSharedStep1NewFriendly.Size = New System.Drawing.Size(351, 20)
        Me.txtSharedStep1NewFriendly.TabIndex = 5
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(3, 94)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(311, 13)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Enter a Friendly name for the new Shared Mailbox (e.g. Info Mail)"
        '
        'txtSharedStep1NewIdentity
        '
        Me.txtSharedStep1NewIdentity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSharedStep1NewIdentity.Location = New System.Drawing.Point(6, 32)
        Me.txtSharedStep1NewIdentity.Name = "txtSharedStep1NewIdentity"
        Me.txtSharedStep1NewIdentity.Size = New System.Drawing.Size(351, 20)
        Me.txtSharedStep1NewIdentity.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(3, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(325, 13)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Enter a Identity for the new Shared Mailbox (e.g. info@domain.com)"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.chkSharedStep4GridOut)
        Me.TabPage4.Controls.Add(Me.chkSharedStep4PermissionOutlookMapping)
        Me.TabPage4.Controls.Add(Me.btnSharedStep4GetPermissions)
        Me.TabPage4.Controls.Add(Me.GroupBox12)
        Me.TabPage4.Controls.Add(Me.btnSharedStep4ApplyPermissions)
        Me.TabPage4.Controls.Add(Me.rdoSharedStep4PermissionRemove)
        Me.TabPage4.Controls.Add(Me.rdoSharedStep4PermissionGrant)
        Me.TabPage4.Controls.Add(Me.chkSharedStep4PermissionSendAs)
        Me.TabPage4.Controls.Add(Me.chkSharedStep4PermissionFullMailbox)
        Me.TabPage4.Controls.Add(Me.Label41)
        Me.TabPage4.Controls.Add(Me.btnSharedStep4PermissionClearTrustee)
        Me.TabPage4.Controls.Add(Me.btnSharedStep4PermissionAddTrustee)
        Me.TabPage4.Controls.Add(Me.lstSharedStep4PermissonTrustee)
        Me.TabPage4.Controls.Add(Me.Label42)
        Me.TabPage4.Controls.Add(Me.btnSharedStep4ClearSharedMailboxes)
        Me.TabPage4.Controls.Add(Me.btnSharedStep4GetSharedMailboxes)
        Me.TabPage4.Controls.Add(Me.lstSharedStep4SharedMailboxes)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(571, 418)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "User Permissions"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'chkSharedStep4GridOut
        '
        Me.chkSharedStep4GridOut.AutoSize = True
        Me.chkSharedStep4GridOut.Location = New System.Drawing.Point(193, 211)
        Me.chkSharedStep4GridOut.Name = "chkSharedStep4GridOut"
        Me.chkSharedStep4GridOut.Size = New System.Drawing.Size(110, 17)
        Me.chkSharedStep4GridOut.TabIndex = 14
        Me.chkSharedStep4GridOut.Text = "Use Out-GridView"
        Me.chkSharedStep4GridOut.UseVisualStyleBackColor = True
        '
        'chkSharedStep4PermissionOutlookMapping
        '
        Me.chkSharedStep4PermissionOutlookMapping.AutoSize = True
        Me.chkSharedStep4PermissionOutlookMapping.Location = New System.Drawing.Point(129, 185)
        Me.chkSharedStep4PermissionOutlookMapping.Name = "chkSharedStep4PermissionOutlookMapping"
        Me.chkSharedStep4PermissionOutlookMapping.Size = New System.Drawing.Size(107, 17)
        Me.chkSharedStep4PermissionOutlookMapping.TabIndex = 11
        Me.chkSharedStep4PermissionOutlookMapping.Text = "Outlook Mapping"
        Me.chkSharedStep4PermissionOutlookMapping.UseVisualStyleBackColor = True
        '
        'btnSharedStep4GetPermissions
        '
        Me.btnSharedStep4GetPermissions.Location = New System.Drawing.Point(6, 207)
        Me.btnSharedStep4GetPermissions.Name = "btnSharedStep4GetPermissions"
        Me.btnSharedStep4GetPermissions.Size = New System.Drawing.Size(181, 23)
        Me.btnSharedStep4GetPermissions.TabIndex = 13
        Me.btnSharedStep4GetPermissions.Text = "Get Shared Mailbox Permission"
        Me.btnSharedStep4GetPermissions.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.txtSharedStep4Output)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 233)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox12.Size = New System.Drawing.Size(568, 185)
        Me.GroupBox12.TabIndex = 15
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Result"
        '
        'txtSharedStep4Output
        '
        Me.txtSharedStep4Output.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSharedStep4Output.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSharedStep4Output.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSharedStep4Output.Location = New System.Drawing.Point(8, 21)
        Me.txtSharedStep4Output.MaxLength = 0
        Me.txtSharedStep4Output.Multiline = True
        Me.txtSharedStep4Output.Name = "txtSharedStep4Output"
        Me.txtSharedStep4Output.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSharedStep4Output.Size = New System.Drawing.Size(552, 156)
        Me.txtSharedStep4Output.TabIndex = 0
        Me.txtSharedStep4Output.WordWrap = False
        '
        'btnSharedStep4ApplyPermissions
        '
        Me.btnSharedStep4ApplyPermissions.Location = New System.Drawing.Point(384, 207)
        Me.btnSharedStep4ApplyPermissions.Name = "btnSharedStep4ApplyPermissions"
        Me.btnSharedStep4ApplyPermissions.Size = New System.Drawing.Size(181, 23)
        Me.btnSharedStep4ApplyPermissions.TabIndex = 15
        Me.btnSharedStep4ApplyPermissions.Text = "Apply Permissions"
        Me.btnSharedStep4ApplyPermissions.UseVisualStyleBackColor = True
        '
        'rdoSharedStep4PermissionRemove
        '
        Me.rdoSharedStep4PermissionRemove.AutoSize = True
        Me.rdoSharedStep4PermissionRemove.Location = New System.Drawing.Point(129, 162)
        Me.rdoSharedStep4PermissionRemove.Name = "rdoSharedStep4PermissionRemove"
        Me.rdoSharedStep4PermissionRemove.Size = New System.Drawing.Size(118, 17)
        Me.rdoSharedStep4PermissionRemove.TabIndex = 9
        Me.rdoSharedStep4PermissionRemove.TabStop = True
        Me.rdoSharedStep4PermissionRemove.Text = "Remove Permission"
        Me.rdoSharedStep4PermissionRemove.UseVisualStyleBackColor = True
        '
        'rdoSharedStep4PermissionGrant
        '
        Me.rdoSharedStep4PermissionGrant.AutoSize = True
        Me.rdoSharedStep4PermissionGrant.Checked = True
        Me.rdoSharedStep4PermissionGrant.Location = New System.Drawing.Point(6, 162)
        Me.rdoSharedStep4PermissionGrant.Name = "rdoSharedStep4PermissionGrant"
        Me.rdoSharedStep4PermissionGrant.Size = New System.Drawing.Size(104, 17)
        Me.rdoSharedStep4PermissionGrant.TabIndex = 8
        Me.rdoSharedStep4PermissionGrant.TabStop = True
        Me.rdoSharedStep4PermissionGrant.Text = "Grant Permission"
        Me.rdoSharedStep4PermissionGrant.UseVisualStyleBackColor = True
        '
        'chkSharedStep4PermissionSendAs
        '
        Me.chkSharedStep4PermissionSendAs.AutoSize = True
        Me.chkSharedStep4PermissionSendAs.Location = New System.Drawing.Point(242, 185)
        Me.chkSharedStep4PermissionSendAs.Name = "chkSharedStep4PermissionSendAs"
        Me.chkSharedStep4PermissionSendAs.Size = New System.Drawing.Size(66, 17)
        Me.chkSharedStep4PermissionSendAs.TabIndex = 12
        Me.chkSharedStep4PermissionSendAs.Text = "Send As"
        Me.chkSharedStep4PermissionSendAs.UseVisualStyleBackColor = True
        '
        'chkSharedStep4PermissionFullMailbox
        '
        Me.chkSharedStep4PermissionFullMailbox.AutoSize = True
        Me.chkSharedStep4PermissionFullMailbox.Location = New System.Drawing.Point(6, 185)
        Me.chkSharedStep4PermissionFullMailbox.Name = "chkSharedStep4PermissionFullMailbox"
        Me.chkSharedStep4PermissionFullMailbox.Size = New System.Drawing.Size(114, 17)
        Me.chkSharedStep4PermissionFullMailbox.TabIndex = 10
        Me.chkSharedStep4PermissionFullMailbox.Text = "Full Mailbox Rights"
        Me.chkSharedStep4PermissionFullMailbox.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(292, 3)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(106, 13)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "Identity of Trustee(s):"
        '
        'btnSharedStep4PermissionClearTrustee
        '
        Me.btnSharedStep4PermissionClearTrustee.Location = New System.Drawing.Point(438, 133)
        Me.btnSharedStep4PermissionClearTrustee.Name = "btnSharedStep4PermissionClearTrustee"
        Me.btnSharedStep4PermissionClearTrustee.Size = New System.Drawing.Size(127, 23)
        Me.btnSharedStep4PermissionClearTrustee.TabIndex = 7
        Me.btnSharedStep4PermissionClearTrustee.Text = "Clear"
        Me.btnSharedStep4PermissionClearTrustee.UseVisualStyleBackColor = True
        '
        'btnSharedStep4PermissionAddTrustee
        '
        Me.btnSharedStep4PermissionAddTrustee.Location = New System.Drawing.Point(295, 133)
        Me.btnSharedStep4PermissionAddTrustee.Name = "btnSharedStep4PermissionAddTrustee"
        Me.btnSharedStep4PermissionAddTrustee.Size = New System.Drawing.Size(137, 23)
        Me.btnSharedStep4PermissionAddTrustee.TabIndex = 6
        Me.btnSharedStep4PermissionAddTrustee.Text = "Add Selected User(s)"
        Me.btnSharedStep4PermissionAddTrustee.UseVisualStyleBackColor = True
        '
        'lstSharedStep4PermissonTrustee
        '
        Me.lstSharedStep4PermissonTrustee.FormattingEnabled = True
        Me.lstSharedStep4PermissonTrustee.HorizontalScrollbar = True
        Me.lstSharedStep4PermissonTrustee.Location = New System.Drawing.Point(295, 19)
        Me.lstSharedStep4PermissonTrustee.Name = "lstSharedStep4PermissonTrustee"
        Me.lstSharedStep4PermissonTrustee.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstSharedStep4PermissonTrustee.Size = New System.Drawing.Size(270, 108)
        Me.lstSharedStep4PermissonTrustee.TabIndex = 3
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(3, 3)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(100, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Shared Mailbox(es):"
        '
        'btnSharedStep4ClearSharedMailboxes
        '
        Me.btnSharedStep4ClearSharedMailboxes.Location = New System.Drawing.Point(149, 133)
        Me.btnSharedStep4ClearSharedMailboxes.Name = "btnSharedStep4ClearSharedMailboxes"
        Me.btnSharedStep4ClearSharedMailboxes.Size = New System.Drawing.Size(127, 23)
        Me.btnSharedStep4ClearSharedMailboxes.TabIndex = 5
        Me.btnSharedStep4ClearSharedMailboxes.Text = "Remove Mailbox"
        Me.btnSharedStep4ClearSharedMailboxes.UseVisualStyleBackColor = True
        '
        'btnSharedStep4GetSharedMailboxes
        '
        Me.btnSharedStep4GetSharedMailboxes.Location = New System.Drawing.Point(6, 133)
        Me.btnSharedStep4GetSharedMailboxes.Name = "btnSharedStep4GetSharedMailboxes"
        Me.btnSharedStep4GetSharedMailboxes.Size = New System.Drawing.Size(137, 23)
        Me.btnSharedStep4GetSharedMailboxes.TabIndex = 4
        Me.btnSharedStep4GetSharedMailboxes.Text = "Get Mailbox(es)"
        Me.btnSharedStep4GetSharedMailboxes.UseVisualStyleBackColor = True
        '
        'lstSharedStep4SharedMailboxes
        '
        Me.lstSharedStep4SharedMailboxes.FormattingEnabled = True
        Me.lstSharedStep4SharedMailboxes.HorizontalScrollbar = True
        Me.lstSharedStep4SharedMailboxes.Location = New System.Drawing.Point(6, 19)
        Me.lstSharedStep4SharedMailboxes.Name = "lstSharedStep4SharedMailboxes"
        Me.lstSharedStep4SharedMailboxes.Size = New System.Drawing.Size(270, 108)
        Me.lstSharedStep4SharedMailboxes.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkSharedStep2GridOut)
        Me.TabPage2.Controls.Add(Me.btnSharedStep2GetPermissions)
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Controls.Add(Me.btnSharedStep2ApplyPermissions)
        Me.TabPage2.Controls.Add(Me.rdoSharedStep2PermissionRemove)
        Me.TabPage2.Controls.Add(Me.rdoSharedStep2PermissionGrant)
        Me.TabPage2.Controls.Add(Me.chkSharedStep2PermissionSendAs)
        Me.TabPage2.Controls.Add(Me.chkSharedStep2PermissionFullMailbox)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.btnSharedStep2ClearDistributionGroups)
        Me.TabPage2.Controls.Add(Me.btnSharedStep2GetDistribitionGroups)
        Me.TabPage2.Controls.Add(Me.lstSharedStep2DistributionGroups)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.btnSharedStep2ClearSharedMailboxes)
        Me.TabPage2.Controls.Add(Me.btnSharedStep2GetSharedMailboxes)
        Me.TabPage2.Controls.Add(Me.lstSharedStep2SharedMailboxes)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(571, 418)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "Group Permissions"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkSharedStep2GridOut
        '
        Me.chkSharedStep2GridOut.AutoSize = True
        Me.chkSharedStep2GridOut.Location = New System.Drawing.Point(193, 211)
        Me.chkSharedStep2GridOut.Name = "chkSharedStep2GridOut"
        Me.chkSharedStep2GridOut.Size = New System.Drawing.Size(110, 17)
        Me.chkSharedStep2GridOut.TabIndex = 13
        Me.chkSharedStep2GridOut.Text = "Use Out-GridView"
        Me.chkSharedStep2GridOut.UseVisualStyleBackColor = True
        '
        'btnSharedStep2GetPermissions
        '
        Me.btnSharedStep2GetPermissions.Location = New System.Drawing.Point(6, 207)
        Me.btnSharedStep2GetPermissions.Name = "btnSharedStep2GetPermissions"
        Me.btnSharedStep2GetPermissions.Size = New System.Drawing.Size(181, 23)
        Me.btnSharedStep2GetPermissions.TabIndex = 12
        Me.btnSharedStep2GetPermissions.Text = "Get Shared Mailbox Permission"
        Me.btnSharedStep2GetPermissions.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.txtSharedStep2Output)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 233)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox11.Size = New System.Drawing.Size(568, 185)
        Me.GroupBox11.TabIndex = 14
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Result"
        '
        'txtSharedStep2Output
        '
        Me.txtSharedStep2Output.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSharedStep2Output.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSharedStep2Output.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSharedStep2Output.Location = New System.Drawing.Point(8, 21)
        Me.txtSharedStep2Output.MaxLength = 0
        Me.txtSharedStep2Output.Multiline = True
        Me.txtSharedStep2Output.Name = "txtSharedStep2Output"
        Me.txtSharedStep2Output.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSharedStep2Output.Size = New System.Drawing.Size(552, 156)
        Me.txtSharedStep2Output.TabIndex = 0
        Me.txtSharedStep2Output.WordWrap = False
        '
        'btnSharedStep2ApplyPermissions
        '
        Me.btnSharedStep2ApplyPermissions.Location = New System.Drawing.Point(384, 207)
        Me.btnSharedStep2ApplyPermissions.Name = "btnSharedStep2ApplyPermissions"
        Me.btnSharedStep2ApplyPermissions.Size = New System.Drawing.Size(181, 23)
        Me.btnSharedStep2ApplyPermissions.TabIndex = 14
        Me.btnSharedStep2ApplyPermissions.Text = "Apply Permissions"
        Me.btnSharedStep2ApplyPermissions.UseVisualStyleBackColor = True
        '
        'rdoSharedStep2PermissionRemove
        '
        Me.rdoSharedStep2PermissionRemove.AutoSize = True
        Me.rdoSharedStep2PermissionRemove.Location = New System.Drawing.Point(129, 162)
        Me.rdoSharedStep2PermissionRemove.Name = "rdoSharedStep2PermissionRemove"
        Me.rdoSharedStep2PermissionRemove.Size = New System.Drawing.Size(118, 17)
        Me.rdoSharedStep2PermissionRemove.TabIndex = 9
        Me.rdoSharedStep2PermissionRemove.TabStop = True
        Me.rdoSharedStep2PermissionRemove.Text = "Remove Permission"
        Me.rdoSharedStep2PermissionRemove.UseVisualStyleBackColor = True
        '
        'rdoSharedStep2PermissionGrant
        '
        Me.rdoSharedStep2PermissionGrant.AutoSize = True
        Me.rdoSharedStep2PermissionGrant.Checked = True
        Me.rdoSharedStep2PermissionGrant.Location = New System.Drawing.Point(6, 162)
        Me.rdoSharedStep2PermissionGrant.Name = "rdoSharedStep2PermissionGrant"
        Me.rdoSharedStep2PermissionGrant.Size = New System.Drawing.Size(104, 17)
        Me.rdoSharedStep2PermissionGrant.TabIndex = 8
        Me.rdoSharedStep2PermissionGrant.TabStop = True
        Me.rdoSharedStep2PermissionGrant.Text = "Grant Permission"
        Me.rdoSharedStep2PermissionGrant.UseVisualStyleBackColor = True
        '
        'chkSharedStep2PermissionSendAs
        '
        Me.chkSharedStep2PermissionSendAs.AutoSize = True
        Me.chkSharedStep2PermissionSendAs.Location = New System.Drawing.Point(129, 185)
        Me.chkSharedStep2PermissionSendAs.Name = "chkSharedStep2PermissionSendAs"
        Me.chkSharedStep2PermissionSendAs.Size = New System.Drawing.Size(66, 17)
        Me.chkSharedStep2PermissionSendAs.TabIndex = 11
        Me.chkSharedStep2PermissionSendAs.Text = "Send As"
        Me.chkSharedStep2PermissionSendAs.UseVisualStyleBackColor = True
        '
        'chkSharedStep2PermissionFullMailbox
        '
        Me.chkSharedStep2PermissionFullMailbox.AutoSize = True
        Me.chkSharedStep2PermissionFullMailbox.Location = New System.Drawing.Point(6, 185)
        Me.chkSharedStep2PermissionFullMailbox.Name = "chkSharedStep2PermissionFullMailbox"
        Me.chkSharedStep2PermissionFullMailbox.Size = New System.Drawing.Size(114, 17)
        Me.chkSharedStep2PermissionFullMailbox.TabIndex = 10
        Me.chkSharedStep2PermissionFullMailbox.Text = "Full Mailbox Rights"
        Me.chkSharedStep2PermissionFullMailbox.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(292, 3)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(182, 13)
        Me.Label36.TabIndex = 2
        Me.Label36.Text = "Security-DistributionGroup Trustee(s):"
        '
        'btnSharedStep2ClearDistributionGroups
        '
        Me.btnSharedStep2ClearDistributionGroups.Location = New System.Drawing.Point(438, 133)
        Me.btnSharedStep2ClearDistributionGroups.Name = "btnSharedStep2ClearDistributionGroups"
        Me.btnSharedStep2ClearDistributionGroups.Size = New System.Drawing.Size(127, 23)
        Me.btnSharedStep2ClearDistributionGroups.TabIndex = 7
        Me.btnSharedStep2ClearDistributionGroups.Text = "Remove DistriGroup"
        Me.btnSharedStep2ClearDistributionGroups.UseVisualStyleBackColor = True
    End Sub

End Class
