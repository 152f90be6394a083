Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents PasswordReset As System.Windows.Forms.TabPage
    Friend WithEvents MoreActions As System.Windows.Forms.TabPage
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents btnGetUsers As System.Windows.Forms.Button
    Private WithEvents btnClearUserList As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lstBoxUserslist As System.Windows.Forms.ListBox
    Friend WithEvents UserManage As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkResetPassChangePassLogin As System.Windows.Forms.CheckBox
    Friend WithEvents txtResetPass As System.Windows.Forms.TextBox
    Friend WithEvents chkResetPassDisplayPass As System.Windows.Forms.CheckBox
    Friend WithEvents btnResetPass As System.Windows.Forms.Button
    Friend WithEvents btnAddUserResetPass As System.Windows.Forms.Button
    Friend WithEvents chkResetPassStrongPass As System.Windows.Forms.CheckBox
    Friend WithEvents chkResetPassNeverExpires As System.Windows.Forms.CheckBox
    Friend WithEvents Permissions As System.Windows.Forms.TabPage
    Private WithEvents btnManualInputUsers As System.Windows.Forms.Button
    Friend WithEvents btnResetClear As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lstResetIdentity As System.Windows.Forms.ListBox
    Friend WithEvents Forwarding As System.Windows.Forms.TabPage
    Friend WithEvents txtForwardSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtForwardIdentity As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents txtForwardOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnForwardAddSMTPUser As System.Windows.Forms.Button
    Friend WithEvents btnForwardAddIdentity As System.Windows.Forms.Button
    Friend WithEvents chkForwardBothForwardMailbox As System.Windows.Forms.CheckBox
    Friend WithEvents rdoForwardDisable As System.Windows.Forms.RadioButton
    Friend WithEvents rdoForwardEnable As System.Windows.Forms.RadioButton
    Friend WithEvents btnFordwardApply As System.Windows.Forms.Button
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents UserDetails As System.Windows.Forms.TabPage
    Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUserDetailsResult As System.Windows.Forms.TextBox
    Friend WithEvents btnGetUserDetails As System.Windows.Forms.Button
    Friend WithEvents btnAddUserDetails As System.Windows.Forms.Button
    Friend WithEvents txtUserDetailsIdentity As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChangeUserLogin As System.Windows.Forms.TabPage
    Friend WithEvents btnChangeLoginApply As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnChangeLoginClearUser As System.Windows.Forms.Button
    Friend WithEvents lstChangeLoginIdentity As System.Windows.Forms.ListBox
    Friend WithEvents btnChangeUserAddUser As System.Windows.Forms.Button
    Private WithEvents btnChangeLoginGetDomains As System.Windows.Forms.Button
    Friend WithEvents lstChangeLoginDomains As System.Windows.Forms.ListBox
    Friend WithEvents lblChangeLoginPreview As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents UpdateUser As System.Windows.Forms.TabPage
    Friend WithEvents btnUpdateUserApplyUpdate As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReportsActionsAndScriptLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnSortAdminUsername)
        Me.GroupBox3.Controls.Add(Me.btnDeleteAdminUsername)
        Me.GroupBox3.Controls.Add(Me.btnSaveAdminUsername)
        Me.GroupBox3.Controls.Add(Me.txtPass)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cmbUserName)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(840, 42)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Office 365 Admin Login"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Admin Username:"
        '
        'cmbUserName
        '
        Me.cmbUserName.FormattingEnabled = True
        Me.cmbUserName.Location = New System.Drawing.Point(99, 13)
        Me.cmbUserName.Name = "cmbUserName"
        Me.cmbUserName.Size = New System.Drawing.Size(240, 21)
        Me.cmbUserName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(352, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Admin Password:"
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(443, 14)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(150, 20)
        Me.txtPass.TabIndex = 3
        '
        'btnSaveAdminUsername
        '
        Me.btnSaveAdminUsername.Location = New System.Drawing.Point(606, 12)
        Me.btnSaveAdminUsername.Name = "btnSaveAdminUsername"
        Me.btnSaveAdminUsername.Size = New System.Drawing.Size(72, 23)
        Me.btnSaveAdminUsername.TabIndex = 4
        Me.btnSaveAdminUsername.Text = "Save"
        Me.btnSaveAdminUsername.UseVisualStyleBackColor = True
        '
        'btnDeleteAdminUsername
        '
        Me.btnDeleteAdminUsername.Location = New System.Drawing.Point(684, 12)
        Me.btnDeleteAdminUsername.Name = "btnDeleteAdminUsername"
        Me.btnDeleteAdminUsername.Size = New System.Drawing.Size(72, 23)
        Me.btnDeleteAdminUsername.TabIndex = 5
        Me.btnDeleteAdminUsername.Text = "Delete"
        Me.btnDeleteAdminUsername.UseVisualStyleBackColor = True
        '
        'btnSortAdminUsername
        '
        Me.btnSortAdminUsername.Location = New System.Drawing.Point(762, 12)
        Me.btnSortAdminUsername.Name = "btnSortAdminUsername"
        Me.btnSortAdminUsername.Size = New System.Drawing.Size(72, 23)
        Me.btnSortAdminUsername.TabIndex = 6
        Me.btnSortAdminUsername.Text = "Sort"
        Me.btnSortAdminUsername.UseVisualStyleBackColor = True
        '
        'btnGetUsers
        '
        Me.btnGetUsers.Location = New System.Drawing.Point(12, 73)
        Me.btnGetUsers.Name = "btnGetUsers"
        Me.btnGetUsers.Size = New System.Drawing.Size(117, 23)
        Me.btnGetUsers.TabIndex = 2
        Me.btnGetUsers.Text = "Get Users"
        Me.btnGetUsers.UseVisualStyleBackColor = True
        '
        'btnClearUserList
        '
        Me.btnClearUserList.Location = New System.Drawing.Point(135, 73)
        Me.btnClearUserList.Name = "btnClearUserList"
        Me.btnClearUserList.Size = New System.Drawing.Size(118, 23)
        Me.btnClearUserList.TabIndex = 3
        Me.btnClearUserList.Text = "Clear List"
        Me.btnClearUserList.UseVisualStyleBackColor = True
        '
        'lstBoxUserslist
        '
        Me.lstBoxUserslist.FormattingEnabled = True
        Me.lstBoxUserslist.Location = New System.Drawing.Point(12, 102)
        Me.lstBoxUserslist.Name = "lstBoxUserslist"
        Me.lstBoxUserslist.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBoxUserslist.Size = New System.Drawing.Size(241, 368)
        Me.lstBoxUserslist.TabIndex = 4
        Me.lstBoxUserslist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'chkUnlicensedUsers
        '
        Me.chkUnlicensedUsers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUnlicensedUsers.AutoSize = True
        Me.chkUnlicensedUsers.Location = New System.Drawing.Point(12, 480)
        Me.chkUnlicensedUsers.Name = "chkUnlicensedUsers"
        Me.chkUnlicensedUsers.Size = New System.Drawing.Size(146, 17)
        Me.chkUnlicensedUsers.TabIndex = 5
        Me.chkUnlicensedUsers.Text = "Get Unlicensed Users only"
        Me.chkUnlicensedUsers.UseVisualStyleBackColor = True
        '
        'btnManualInputUsers
        '
        Me.btnManualInputUsers.Location = New System.Drawing.Point(12, 503)
        Me.btnManualInputUsers.Name = "btnManualInputUsers"
        Me.btnManualInputUsers.Size = New System.Drawing.Size(241, 23)
        Me.btnManualInputUsers.TabIndex = 6
        Me.btnManualInputUsers.Text = "Manual Input User"
        Me.btnManualInputUsers.UseVisualStyleBackColor = True
        Me.btnManualInputUsers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 538)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(38, 13)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "Ready"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(3, 3)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(100, 13)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Shared Mailbox(es):"
        '
        'lstSharedStep2SharedMailboxes
        '
        Me.lstSharedStep2SharedMailboxes.FormattingEnabled = True
        Me.lstSharedStep2SharedMailboxes.Location = New System.Drawing.Point(6, 19)
        Me.lstSharedStep2SharedMailboxes.Name = "lstSharedStep2SharedMailboxes"
        Me.lstSharedStep2SharedMailboxes.Size = New System.Drawing.Size(270, 108)
        Me.lstSharedStep2SharedMailboxes.TabIndex = 1
        '
        'btnSharedStep2GetSharedMailboxes
        '
        Me.btnSharedStep2GetSharedMailboxes.Location = New System.Drawing.Point(6, 133)
        Me.btnSharedStep2GetSharedMailboxes.Name = "btnSharedStep2GetSharedMailboxes"
        Me.btnSharedStep2GetSharedMailboxes.Size = New System.Drawing.Size(137, 23)
        Me.btnSharedStep2GetSharedMailboxes.TabIndex = 3
        Me.btnSharedStep2GetSharedMailboxes.Text = "Get Mailbox(es)"
        Me.btnSharedStep2GetSharedMailboxes.UseVisualStyleBackColor = True
        '
        'btnSharedStep2ClearSharedMailboxes
        '
        Me.btnSharedStep2ClearSharedMailboxes.Location = New System.Drawing.Point(149, 133)
        Me.btnSharedStep2ClearSharedMailboxes.Name = "btnSharedStep2ClearSharedMailboxes"
        Me.btnSharedStep2ClearSharedMailboxes.Size = New System.Drawing.Size(127, 23)
        Me.btnSharedStep2ClearSharedMailboxes.TabIndex = 4
        Me.btnSharedStep2ClearSharedMailboxes.Text = "Remove Mailbox"
        Me.btnSharedStep2ClearSharedMailboxes.UseVisualStyleBackColor = True
        '
        'lstSharedStep2DistributionGroups
        '
        Me.lstSharedStep2DistributionGroups.FormattingEnabled = True
        Me.lstSharedStep2DistributionGroups.Location = New System.Drawing.Point(295, 19)
        Me.lstSharedStep2DistributionGroups.Name = "lstSharedStep2DistributionGroups"
        Me.lstSharedStep2DistributionGroups.Size = New System.Drawing.Size(270, 108)
        Me.lstSharedStep2DistributionGroups.TabIndex = 5
        '
        'btnSharedStep2GetDistribitionGroups
        '
        Me.btnSharedStep2GetDistribitionGroups.Location = New System.Drawing.Point(295, 133)
        Me.btnSharedStep2GetDistribitionGroups.Name = "btnSharedStep2GetDistribitionGroups"
        Me.btnSharedStep2GetDistribitionGroups.Size = New System.Drawing.Size(137, 23)
        Me.btnSharedStep2GetDistribitionGroups.TabIndex = 6
        Me.btnSharedStep2GetDistribitionGroups.Text = "Get DistriGroup(s)"
        Me.btnSharedStep2GetDistribitionGroups.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnSharedStep3MoveMembersUserPermissions)
        Me.TabPage3.Controls.Add(Me.btnSharedStep3RemoveUser)
        Me.TabPage3.Controls.Add(Me.btnSharedStep3AddUsers)
        Me.TabPage3.Controls.Add(Me.lstSharedStep3DistributionMembers)
        Me.TabPage3.Controls.Add(Me.Label38)
        Me.TabPage3.Controls.Add(Me.btnSharedStep3GetDistribitionMembers)
        Me.TabPage3.Controls.Add(Me.btnSharedStep3GetDistribitionGroups)
        Me.TabPage3.Controls.Add(Me.lstSharedStep3DistributionGroups)
        Me.TabPage3.Controls.Add(Me.Label37)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(571, 418)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Group Members"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(156, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Security-DistributionGroup(s):"
        '
        'lstSharedStep3DistributionGroups
        '
        Me.lstSharedStep3DistributionGroups.FormattingEnabled = True
        Me.lstSharedStep3DistributionGroups.Location = New System.Drawing.Point(6, 19)
        Me.lstSharedStep3DistributionGroups.Name = "lstSharedStep3DistributionGroups"
        Me.lstSharedStep3DistributionGroups.Size = New System.Drawing.Size(270, 108)
        Me.lstSharedStep3DistributionGroups.TabIndex = 1
        '
        'btnSharedStep3GetDistribitionGroups
        '
        Me.btnSharedStep3GetDistribitionGroups.Location = New System.Drawing.Point(6, 133)
        Me.btnSharedStep3GetDistribitionGroups.Name = "btnSharedStep3GetDistribitionGroups"
        Me.btnSharedStep3GetDistribitionGroups.Size = New System.Drawing.Size(137, 23)
        Me.btnSharedStep3GetDistribitionGroups.TabIndex = 2
        Me.btnSharedStep3GetDistribitionGroups.Text = "Get DistriGroup(s)"
        Me.btnSharedStep3GetDistribitionGroups.UseVisualStyleBackColor = True
        '
        'btnSharedStep3GetDistribitionMembers
        '
        Me.btnSharedStep3GetDistribitionMembers.Location = New System.Drawing.Point(149, 133)
        Me.btnSharedStep3GetDistribitionMembers.Name = "btnSharedStep3GetDistribitionMembers"
        Me.btnSharedStep3GetDistribitionMembers.Size = New System.Drawing.Size(127, 23)
        Me.btnSharedStep3GetDistribitionMembers.TabIndex = 3
        Me.btnSharedStep3GetDistribitionMembers.Text = "Get Member(s)"
        Me.btnSharedStep3GetDistribitionMembers.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(292, 3)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(59, 13)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "Member(s):"
        '
        'lstSharedStep3DistributionMembers
        '
        Me.lstSharedStep3DistributionMembers.FormattingEnabled = True
        Me.lstSharedStep3DistributionMembers.Location = New System.Drawing.Point(295, 19)
        Me.lstSharedStep3DistributionMembers.Name = "lstSharedStep3DistributionMembers"
        Me.lstSharedStep3DistributionMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSharedStep3DistributionMembers.Size = New System.Drawing.Size(270, 108)
        Me.lstSharedStep3DistributionMembers.TabIndex = 5
        '
        'btnSharedStep3AddUsers
        '
        Me.btnSharedStep3AddUsers.Location = New System.Drawing.Point(295, 133)
        Me.btnSharedStep3AddUsers.Name = "btnSharedStep3AddUsers"
        Me.btnSharedStep3AddUsers.Size = New System.Drawing.Size(137, 23)
        Me.btnSharedStep3AddUsers.TabIndex = 6
        Me.btnSharedStep3AddUsers.Text = "Add Selected User(s)"
        Me.btnSharedStep3AddUsers.UseVisualStyleBackColor = True
        '
        'btnSharedStep3RemoveUser
        '
        Me.btnSharedStep3RemoveUser.Location = New System.Drawing.Point(438, 133)
        Me.btnSharedStep3RemoveUser.Name = "btnSharedStep3RemoveUser"
        Me.btnSharedStep3RemoveUser.Size = New System.Drawing.Size(127, 23)
        Me.btnSharedStep3RemoveUser.TabIndex = 7
        Me.btnSharedStep3RemoveUser.Text = "Remove Member(s)"
        Me.btnSharedStep3RemoveUser.UseVisualStyleBackColor = True
        '
        'btnSharedStep3MoveMembersUserPermissions
        '
        Me.btnSharedStep3MoveMembersUserPermissions.Location = New System.Drawing.Point(295, 162)
        Me.btnSharedStep3MoveMembersUserPermissions.Name = "btnSharedStep3MoveMembersUserPermissions"
        Me.btnSharedStep3MoveMembersUserPermissions.Size = New System.Drawing.Size(270, 23)
        Me.btnSharedStep3MoveMembersUserPermissions.TabIndex = 8
        Me.btnSharedStep3MoveMembersUserPermissions.Text = "Copy Member(s) to User Permissions"
        Me.btnSharedStep3MoveMembersUserPermissions.UseVisualStyleBackColor = True
        '
        'Reports
        '
        Me.Reports.Controls.Add(Me.TabControl6)
        Me.Reports.Location = New System.Drawing.Point(4, 25)
        Me.Reports.Name = "Reports"
        Me.Reports.Padding = New System.Windows.Forms.Padding(3)
        Me.Reports.Size = New System.Drawing.Size(585, 453)
        Me.Reports.TabIndex = 7
        Me.Reports.Text = "Reports"
        Me.Reports.UseVisualStyleBackColor = True
        '
        'TabControl6
        '
        Me.TabControl6.Controls.Add(Me.MessageTracking)
        Me.TabControl6.Controls.Add(Me.UserReport)
        Me.TabControl6.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl6.Location = New System.Drawing.Point(3, 3)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.SelectedIndex = 0
        Me.TabControl6.Size = New System.Drawing.Size(579, 447)
        Me.TabControl6.TabIndex = 0
        '
        'UserReport
        '
        Me.UserReport.Controls.Add(Me.GroupBox14)
        Me.UserReport.Controls.Add(Me.btnReportSaveMailboxSizes)
        Me.UserReport.Controls.Add(Me.btnReportViewMailboxSizes)
        Me.UserReport.Controls.Add(Me.btnReportSaveAlias)
        Me.UserReport.Controls.Add(Me.btnReportViewAlias)
        Me.UserReport.Location = New System.Drawing.Point(4, 25)
        Me.UserReport.Name = "UserReport"
        Me.UserReport.Padding = New System.Windows.Forms.Padding(3)
        Me.UserReport.Size = New System.Drawing.Size(571, 418)
        Me.UserReport.TabIndex = 0
        Me.UserReport.Text = "User Reports"
        Me.UserReport.UseVisualStyleBackColor = True
        '
        'btnReportViewAlias
        '
        Me.btnReportViewAlias.Location = New System.Drawing.Point(6, 6)
        Me.btnReportViewAlias.Name = "btnReportViewAlias"
        Me.btnReportViewAlias.Size = New System.Drawing.Size(181, 23)
        Me.btnReportViewAlias.TabIndex = 0
        Me.btnReportViewAlias.Text = "View Aliases Report"
        Me.btnReportViewAlias.UseVisualStyleBackColor = True
        '
        'btnReportSaveAlias
        '
        Me.btnReportSaveAlias.Location = New System.Drawing.Point(193, 6)
        Me.btnReportSaveAlias.Name = "btnReportSaveAlias"
        Me.btnReportSaveAlias.Size = New System.Drawing.Size(181, 23)
        Me.btnReportSaveAlias.TabIndex = 1
        Me.btnReportSaveAlias.Text = "Save Aliases Report"
        Me.btnReportSaveAlias.UseVisualStyleBackColor = True
        '
        'btnReportViewMailboxSizes
        '
        Me.btnReportViewMailboxSizes.Location = New System.Drawing.Point(6, 35)
        Me.btnReportViewMailboxSizes.Name = "btnReportViewMailboxSizes"
        Me.btnReportViewMailboxSizes.Size = New System.Drawing.Size(181, 23)
        Me.btnReportViewMailboxSizes.TabIndex = 2
        Me.btnReportViewMailboxSizes.Text = "View Mailbox Sizes"
        Me.btnReportViewMailboxSizes.UseVisualStyleBackColor = True
        Me.btnReportViewMailboxSizes.Tag = 1
        '
        'btnReportSaveMailboxSizes
        '
        Me.btnReportSaveMailboxSizes.Location = New System.Drawing.Point(193, 35)
        Me.btnReportSaveMailboxSizes.Name = "btnReportSaveMailboxSizes"
        Me.btnReportSaveMailboxSizes.Size = New System.Drawing.Size(181, 23)
        Me.btnReportSaveMailboxSizes.TabIndex = 3
        Me.btnReportSaveMailboxSizes.Text = "Save Mailbox Sizes"
        Me.btnReportSaveMailboxSizes.UseVisualStyleBackColor = True
        Me.btnReportSaveMailboxSizes.Tag = 2
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.txtReportsOutput)
        Me.GroupBox14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Location = New System.Drawing.Point(3, 64)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox14.Size = New System.Drawing.Size(568, 354)
        Me.GroupBox14.TabIndex = 4
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Result"
        '
        'txtReportsOutput
        '
        Me.txtReportsOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReportsOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportsOutput.Location = New System.Drawing.Point(8, 21)
        Me.txtReportsOutput.MaxLength = 0
        Me.txtReportsOutput.Multiline = True
        Me.txtReportsOutput.Name = "txtReportsOutput"
        Me.txtReportsOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtReportsOutput.TabIndex = 0
        Me.txtReportsOutput.WordWrap = False
        '
        'MessageTracking
        '
        Me.MessageTracking.Controls.Add(Me.GroupBox15)
        Me.MessageTracking.Controls.Add(Me.btnApplyMessageTracking)
        Me.MessageTracking.Controls.Add(Me.ReportsMessageDateTo)
        Me.MessageTracking.Controls.Add(Me.Label53)
        Me.MessageTracking.Controls.Add(Me.ReportsMessageDateFrom)
        Me.MessageTracking.Controls.Add(Me.Label52)
        Me.MessageTracking.Controls.Add(Me.rdoMailSendTo)
        Me.MessageTracking.Controls.Add(Me.rdoMailSendFrom)
        Me.MessageTracking.Controls.Add(Me.btnReportMessageTrackAdd)
        Me.MessageTracking.Controls.Add(Me.txtReportMessageTrackIdentity)
        Me.MessageTracking.Controls.Add(Me.Label51)
        Me.MessageTracking.Location = New System.Drawing.Point(4, 25)
        Me.MessageTracking.Name = "MessageTracking"
        Me.MessageTracking.Padding = New System.Windows.Forms.Padding(3)
        Me.MessageTracking.Size = New System.Drawing.Size(571, 418)
        Me.MessageTracking.TabIndex = 1
        Me.MessageTracking.Text = "Message Tracking"
        Me.MessageTracking.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(3, 9)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(44, 13)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "Identity:"
        '
        'txtReportMessageTrackIdentity
        '
        Me.txtReportMessageTrackIdentity.Location = New System.Drawing.Point(70, 6)
        Me.txtReportMessageTrackIdentity.Name = "txtReportMessageTrackIdentity"
        Me.txtReportMessageTrackIdentity.Size = New System.Drawing.Size(304, 20)
        Me.txtReportMessageTrackIdentity.TabIndex = 1
        '
        'btnReportMessageTrackAdd
        '
        Me.btnReportMessageTrackAdd.Location = New System.Drawing.Point(384, 4)
        Me.btnReportMessageTrackAdd.Name = "btnReportMessageTrackAdd"
        Me.btnReportMessageTrackAdd.Size = New System.Drawing.Size(181, 23)
        Me.btnReportMessageTrackAdd.TabIndex = 2
        Me.btnReportMessageTrackAdd.Text = "Add Selected User"
        Me.btnReportMessageTrackAdd.UseVisualStyleBackColor = True
        '
        'rdoMailSendFrom
        '
        Me.rdoMailSendFrom.AutoSize = True
        Me.rdoMailSendFrom.Checked = True
        Me.rdoMailSendFrom.Location = New System.Drawing.Point(6, 35)
        Me.rdoMailSendFrom.Name = "rdoMailSendFrom"
        Me.rdoMailSendFrom.Size = New System.Drawing.Size(108, 17)
        Me.rdoMailSendFrom.TabIndex = 3
        Me.rdoMailSendFrom.TabStop = True
        Me.rdoMailSendFrom.Text = "Mail sent from user"
        Me.rdoMailSendFrom.UseVisualStyleBackColor = True
        '
        'rdoMailSendTo
        '
        Me.rdoMailSendTo.AutoSize = True
        Me.rdoMailSendTo.Location = New System.Drawing.Point(129, 35)
        Me.rdoMailSendTo.Name = "rdoMailSendTo"
        Me.rdoMailSendTo.Size = New System.Drawing.Size(97, 17)
        Me.rdoMailSendTo.TabIndex = 4
        Me.rdoMailSendTo.Text = "Mail sent to user"
        Me.rdoMailSendTo.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(3, 64)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(59, 13)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Start Date:"
        '
        'ReportsMessageDateFrom
        '
        Me.ReportsMessageDateFrom.Location = New System.Drawing.Point(70, 60)
        Me.ReportsMessageDateFrom.Name = "ReportsMessageDateFrom"
        Me.ReportsMessageDateFrom.Size = New System.Drawing.Size(200, 20)
        Me.ReportsMessageDateFrom.TabIndex = 6
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(285, 64)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(56, 13)
        Me.Label53.TabIndex = 7
        Me.Label53.Text = "End Date:"
        '
        'ReportsMessageDateTo
        '
        Me.ReportsMessageDateTo.Location = New System.Drawing.Point(347, 60)
        Me.ReportsMessageDateTo.Name = "ReportsMessageDateTo"
        Me.ReportsMessageDateTo.Size = New System.Drawing.Size(218, 20)
        Me.ReportsMessageDateTo.TabIndex = 8
        '
        'btnApplyMessageTracking
        '
        Me.btnApplyMessageTracking.Location = New System.Drawing.Point(384, 89)
        Me.btnApplyMessageTracking.Name = "btnApplyMessageTracking"
        Me.btnApplyMessageTracking.Size = New System.Drawing.Size(181, 23)
        Me.btnApplyMessageTracking.TabIndex = 9
        Me.btnApplyMessageTracking.Text = "Get Message Tracking"
        Me.btnApplyMessageTracking.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.txtMessageTrackingReportsOutput)
        Me.GroupBox15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Location = New System.Drawing.Point(3, 118)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox15.Size = New System.Drawing.Size(568, 300)
        Me.GroupBox15.TabIndex = 10
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Result"
        '
        'txtMessageTrackingReportsOutput
        '
        Me.txtMessageTrackingReportsOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessageTrackingReportsOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessageTrackingReportsOutput.Location = New System.Drawing.Point(8, 21)
        Me.txtMessageTrackingReportsOutput.MaxLength = 0
        Me.txtMessageTrackingReportsOutput.Multiline = True
        Me.txtMessageTrackingReportsOutput.Name = "txtMessageTrackingReportsOutput"
        Me.txtMessageTrackingReportsOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMessageTrackingReportsOutput.TabIndex = 0
        Me.txtMessageTrackingReportsOutput.WordWrap = False
        '
        'MoreActions
        '
        Me.MoreActions.Controls.Add(Me.TabControl4)
        Me.MoreActions.Location = New System.Drawing.Point(4, 25)
        Me.MoreActions.Name = "MoreActions"
        Me.MoreActions.Padding = New System.Windows.Forms.Padding(3)
        Me.MoreActions.Size = New System.Drawing.Size(585, 453)
        Me.MoreActions.TabIndex = 8
        Me.MoreActions.Text = "More Actions"
        Me.MoreActions.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.cmdlets)
        Me.TabControl4.Controls.Add(Me.PurgeMailbox)
        Me.TabControl4.Controls.Add(Me.GlobalActions)
        Me.TabControl4.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.Location = New System.Drawing.Point(3, 3)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(579, 447)
        Me.TabControl4.TabIndex = 0
        '
        'GlobalActions
        '
        Me.GlobalActions.Controls.Add(Me.Label40)
        Me.GlobalActions.Controls.Add(Me.btnGlobalDisableForwarding)
        Me.GlobalActions.Controls.Add(Me.btnGlobalEnableForwarding)
        Me.GlobalActions.Controls.Add(Me.Label39)
        Me.GlobalActions.Controls.Add(Me.Label5)
        Me.GlobalActions.Controls.Add(Me.btnGlobalPasswordExpireDisable)
        Me.GlobalActions.Controls.Add(Me.btnGlobalPasswordExpireEnable)
        Me.GlobalActions.Controls.Add(Me.Label4)
        Me.GlobalActions.Location = New System.Drawing.Point(4, 25)
        Me.GlobalActions.Name = "GlobalActions"
        Me.GlobalActions.Padding = New System.Windows.Forms.Padding(3)
        Me.GlobalActions.Size = New System.Drawing.Size(571, 418)
        Me.GlobalActions.TabIndex = 0
        Me.GlobalActions.Text = "Global Settings"
        Me.GlobalActions.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(226, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Password expiration of all users:"
        '
        'btnGlobalPasswordExpireEnable
        '
        Me.btnGlobalPasswordExpireEnable.Location = New System.Drawing.Point(6, 27)
        Me.btnGlobalPasswordExpireEnable.Name = "btnGlobalPasswordExpireEnable"
        Me.btnGlobalPasswordExpireEnable.Size = New System.Drawing.Size(181, 23)
        Me.btnGlobalPasswordExpireEnable.TabIndex = 1
        Me.btnGlobalPasswordExpireEnable.Text = "Enable Password Expiration"
        Me.btnGlobalPasswordExpireEnable.UseVisualStyleBackColor = True
        '
        'btnGlobalPasswordExpireDisable
        '
        Me.btnGlobalPasswordExpireDisable.Location = New System.Drawing.Point(193, 27)
        Me.btnGlobalPasswordExpireDisable.Name = "btnGlobalPasswordExpireDisable"
        Me.btnGlobalPasswordExpireDisable.Size = New System.Drawing.Size(181, 23)
        Me.btnGlobalPasswordExpireDisable.TabIndex = 2
        Me.btnGlobalPasswordExpireDisable.Text = "Disable Password Expiration"
        Me.btnGlobalPasswordExpireDisable.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "(Changes every user of the tenant)"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 99)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(298, 13)
        Me.Label39.TabIndex = 4
        Me.Label39.Text = "Automatic forwarding to outside domains (remote domain Default):"
        '
        'btnGlobalEnableForwarding
        '
        Me.btnGlobalEnableForwarding.Location = New System.Drawing.Point(6, 117)
        Me.btnGlobalEnableForwarding.Name = "btnGlobalEnableForwarding"
        Me.btnGlobalEnableForwarding.Size = New System.Drawing.Size(181, 23)
        Me.btnGlobalEnableForwarding.TabIndex = 5
        Me.btnGlobalEnableForwarding.Text = "Enable Forwarding"
        Me.btnGlobalEnableForwarding.UseVisualStyleBackColor = True
        '
        'btnGlobalDisableForwarding
        '
        Me.btnGlobalDisableForwarding.Location = New System.Drawing.Point(193, 117)
        Me.btnGlobalDisableForwarding.Name = "btnGlobalDisableForwarding"
        Me.btnGlobalDisableForwarding.Size = New System.Drawing.Size(181, 23)
        Me.btnGlobalDisableForwarding.TabIndex = 6
        Me.btnGlobalDisableForwarding.Text = "Disable Forwarding"
        Me.btnGlobalDisableForwarding.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(3, 159)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(226, 13)
        Me.Label40.TabIndex = 7
        Me.Label40.Text = "(Changes the whole tenant)"
        '
        'PurgeMailbox
        '
        Me.PurgeMailbox.Controls.Add(Me.btnMoreActionsPurgeMailboxes)
        Me.PurgeMailbox.Controls.Add(Me.btnMoreActionsGetMailboxes)
        Me.PurgeMailbox.Controls.Add(Me.lstMoreActionsDeletedMailboxes)
        Me.PurgeMailbox.Controls.Add(Me.Label44)
        Me.PurgeMailbox.Location = New System.Drawing.Point(4, 25)
        Me.PurgeMailbox.Name = "PurgeMailbox"
        Me.PurgeMailbox.Padding = New System.Windows.Forms.Padding(3)
        Me.PurgeMailbox.Size = New System.Drawing.Size(571, 418)
        Me.PurgeMailbox.TabIndex = 1
        Me.PurgeMailbox.Text = "Purge Mailbox"
        Me.PurgeMailbox.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(3, 3)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(210, 13)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Deleted users (recycle bin):"
        '
        'lstMoreActionsDeletedMailboxes
        '
        Me.lstMoreActionsDeletedMailboxes.FormattingEnabled = True
        Me.lstMoreActionsDeletedMailboxes.Location = New System.Drawing.Point(6, 19)
        Me.lstMoreActionsDeletedMailboxes.Name = "lstMoreActionsDeletedMailboxes"
        Me.lstMoreActionsDeletedMailboxes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMoreActionsDeletedMailboxes.Size = New System.Drawing.Size(368, 264)
        Me.lstMoreActionsDeletedMailboxes.TabIndex = 1
        '
        'btnMoreActionsGetMailboxes
        '
        Me.btnMoreActionsGetMailboxes.Location = New System.Drawing.Point(384, 19)
        Me.btnMoreActionsGetMailboxes.Name = "btnMoreActionsGetMailboxes"
        Me.btnMoreActionsGetMailboxes.Size = New System.Drawing.Size(181, 23)
        Me.btnMoreActionsGetMailboxes.TabIndex = 2
        Me.btnMoreActionsGetMailboxes.Text = "Get Deleted Users"
        Me.btnMoreActionsGetMailboxes.UseVisualStyleBackColor = True
        '
        'btnMoreActionsPurgeMailboxes
        '
        Me.btnMoreActionsPurgeMailboxes.Location = New System.Drawing.Point(384, 48)
        Me.btnMoreActionsPurgeMailboxes.Name = "btnMoreActionsPurgeMailboxes"
        Me.btnMoreActionsPurgeMailboxes.Size = New System.Drawing.Size(181, 23)
        Me.btnMoreActionsPurgeMailboxes.TabIndex = 3
        Me.btnMoreActionsPurgeMailboxes.Text = "Purge Selected User(s)"
        Me.btnMoreActionsPurgeMailboxes.UseVisualStyleBackColor = True
        '
        'cmdlets
        '
        Me.cmdlets.Controls.Add(Me.groupBox2)
        Me.cmdlets.Controls.Add(Me.panel1)
        Me.cmdlets.Controls.Add(Me.groupBox1)
        Me.cmdlets.Location = New System.Drawing.Point(4, 25)
        Me.cmdlets.Name = "cmdlets"
        Me.cmdlets.Padding = New System.Windows.Forms.Padding(3)
        Me.cmdlets.Size = New System.Drawing.Size(571, 418)
        Me.cmdlets.TabIndex = 2
        Me.cmdlets.Text = "Run Script"
        Me.cmdlets.UseVisualStyleBackColor = True
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.txtScript)
        Me.groupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupBox1.Location = New System.Drawing.Point(3, 3)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Padding = New System.Windows.Forms.Padding(8)
        Me.groupBox1.Size = New System.Drawing.Size(568, 160)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Script (runs after the login lines)"
        '
        'txtScript
        '
        Me.txtScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScript.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScript.Location = New System.Drawing.Point(8, 21)
        Me.txtScript.MaxLength = 0
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtScript.TabIndex = 0
        Me.txtScript.WordWrap = False
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.btnClearRunScript)
        Me.panel1.Controls.Add(Me.btnApplyRunScript)
        Me.panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel1.Location = New System.Drawing.Point(3, 166)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(568, 29)
        Me.panel1.TabIndex = 1
        '
        'btnApplyRunScript
        '
        Me.btnApplyRunScript.Location = New System.Drawing.Point(3, 3)
        Me.btnApplyRunScript.Name = "btnApplyRunScript"
        Me.btnApplyRunScript.Size = New System.Drawing.Size(181, 23)
        Me.btnApplyRunScript.TabIndex = 0
        Me.btnApplyRunScript.Text = "Run Script"
        Me.btnApplyRunScript.UseVisualStyleBackColor = True
        '
        'btnClearRunScript
        '
        Me.btnClearRunScript.Location = New System.Drawing.Point(190, 3)
        Me.btnClearRunScript.Name = "btnClearRunScript"
        Me.btnClearRunScript.Size = New System.Drawing.Size(181, 23)
        Me.btnClearRunScript.TabIndex = 1
        Me.btnClearRunScript.Text = "Clear"
        Me.btnClearRunScript.UseVisualStyleBackColor = True
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.txtScriptOutput)
        Me.groupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupBox2.Location = New System.Drawing.Point(3, 198)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Padding = New System.Windows.Forms.Padding(8)
        Me.groupBox2.Size = New System.Drawing.Size(568, 220)
        Me.groupBox2.TabIndex = 2
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Result"
        '
        'txtScriptOutput
        '
        Me.txtScriptOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScriptOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScriptOutput.Location = New System.Drawing.Point(8, 21)
        Me.txtScriptOutput.MaxLength = 0
        Me.txtScriptOutput.Multiline = True
        Me.txtScriptOutput.Name = "txtScriptOutput"
        Me.txtScriptOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtScriptOutput.TabIndex = 0
        Me.txtScriptOutput.WordWrap = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 567)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnGetUsers)
        Me.Controls.Add(Me.btnClearUserList)
        Me.Controls.Add(Me.lstBoxUserslist)
        Me.Controls.Add(Me.chkUnlicensedUsers)
        Me.Controls.Add(Me.btnManualInputUsers)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(880, 605)
        Me.Name = "Main"
        Me.Text = "Office365Manager"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.cmdlets.ResumeLayout(False)
        Me.cmdlets.PerformLayout()
        Me.PurgeMailbox.ResumeLayout(False)
        Me.PurgeMailbox.PerformLayout()
        Me.GlobalActions.ResumeLayout(False)
        Me.GlobalActions.PerformLayout()
        Me.TabControl4.ResumeLayout(False)
        Me.MoreActions.ResumeLayout(False)
        Me.MoreActions.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.MessageTracking.ResumeLayout(False)
        Me.MessageTracking.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.UserReport.ResumeLayout(False)
        Me.UserReport.PerformLayout()
        Me.TabControl6.ResumeLayout(False)
        Me.Reports.ResumeLayout(False)
        Me.Reports.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl3.ResumeLayout(False)
        Me.SharedMailbox.ResumeLayout(False)
        Me.SharedMailbox.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Forwarding.ResumeLayout(False)
        Me.Forwarding.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.PasswordReset.ResumeLayout(False)
        Me.PasswordReset.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.MailboxFolderPermissions.ResumeLayout(False)
        Me.MailboxFolderPermissions.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.MailboxPermissions.ResumeLayout(False)
        Me.MailboxPermissions.PerformLayout()
        Me.TabControl5.ResumeLayout(False)
        Me.Permissions.ResumeLayout(False)
        Me.Permissions.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ExportImport.ResumeLayout(False)
        Me.ExportImport.PerformLayout()
        Me.ChangeUserLogin.ResumeLayout(False)
        Me.ChangeUserLogin.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.UpdateUser.ResumeLayout(False)
        Me.UpdateUser.PerformLayout()
        Me.SecondaryEmailAddresses.ResumeLayout(False)
        Me.SecondaryEmailAddresses.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.UserDetails.ResumeLayout(False)
        Me.UserDetails.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.UserManage.ResumeLayout(False)
        Me.UserManage.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
