Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.UserManage = New System.Windows.Forms.TabPage
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.UserDetails = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtUserDetailsResult = New System.Windows.Forms.TextBox
        Me.btnGetUserDetails = New System.Windows.Forms.Button
        Me.btnAddUserDetails = New System.Windows.Forms.Button
        Me.txtUserDetailsIdentity = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SecondaryEmailAddresses = New System.Windows.Forms.TabPage
        Me.SecEmailGetDomains = New System.Windows.Forms.Button
        Me.btnSecEmailSetPrimary = New System.Windows.Forms.Button
        Me.btnSecemailRemoveAlias = New System.Windows.Forms.Button
        Me.lblSecEmailPreview = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.lstSecEmailDomains = New System.Windows.Forms.ListBox
        Me.btnSecEmailAddAlias = New System.Windows.Forms.Button
        Me.txtSecEmailAlias = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.lstSecEmailSecondaryAdresses = New System.Windows.Forms.ListBox
        Me.btnSecEmailGetEmailaddresses = New System.Windows.Forms.Button
        Me.btnSecEmailAddSelectedUser = New System.Windows.Forms.Button
        Me.txtSecEmailDetailsIdentity = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.UpdateUser = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkUpdateUser15 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser14 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser13 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser12 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser11 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser10 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser09 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser08 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser07 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser06 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser05 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser04 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser03 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser02 = New System.Windows.Forms.CheckBox
        Me.chkUpdateUser01 = New System.Windows.Forms.CheckBox
        Me.cmbUpdateUserCountry = New System.Windows.Forms.ComboBox
        Me.cmbUpdateUserLocation = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtUpdateUserState = New System.Windows.Forms.TextBox
        Me.txtUpdateUserCity = New System.Windows.Forms.TextBox
        Me.txtUpdateUserPostalCode = New System.Windows.Forms.TextBox
        Me.txtUpdateUserStreetAddress = New System.Windows.Forms.TextBox
        Me.txtUpdateUserFax = New System.Windows.Forms.TextBox
        Me.txtUpdateUserMobileNumber = New System.Windows.Forms.TextBox
        Me.txtUpdateUserPhoneNumber = New System.Windows.Forms.TextBox
        Me.txtUpdateUserOffice = New System.Windows.Forms.TextBox
        Me.txtUpdateUserDepartment = New System.Windows.Forms.TextBox
        Me.txtUpdateUserTitle = New System.Windows.Forms.TextBox
        Me.txtUpdateUserDisplayName = New System.Windows.Forms.TextBox
        Me.txtUpdateUserLastName = New System.Windows.Forms.TextBox
        Me.txtUpdateUserFirstName = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lstUpdateUserIdentity = New System.Windows.Forms.ListBox
        Me.btnUpdateUserClearIdentity = New System.Windows.Forms.Button
        Me.btnUpdateUserApplyUpdate = New System.Windows.Forms.Button
        Me.btnUpdateUserGetUserDetails = New System.Windows.Forms.Button
        Me.btnUpdateUserAddUser = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.ChangeUserLogin = New System.Windows.Forms.TabPage
        Me.lblChangeLoginPreview = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnChangeLoginApply = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnChangeLoginClearUser = New System.Windows.Forms.Button
        Me.lstChangeLoginIdentity = New System.Windows.Forms.ListBox
        Me.btnChangeUserAddUser = New System.Windows.Forms.Button
        Me.btnChangeLoginGetDomains = New System.Windows.Forms.Button
        Me.lstChangeLoginDomains = New System.Windows.Forms.ListBox
        Me.ExportImport = New System.Windows.Forms.TabPage
        Me.chkExImDirectImport = New System.Windows.Forms.CheckBox
        Me.chkExImDirectExport = New System.Windows.Forms.CheckBox
        Me.Testbutton = New System.Windows.Forms.Button
        Me.btnExImOpenCVSInExcel = New System.Windows.Forms.Button
        Me.chkExImOpenInExcel = New System.Windows.Forms.CheckBox
        Me.btnExImUpdateContacts = New System.Windows.Forms.Button
        Me.btnExImExportContacts = New System.Windows.Forms.Button
        Me.btnExImSelectDeselect = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkExImManager = New System.Windows.Forms.CheckBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.chkExImCompany = New System.Windows.Forms.CheckBox
        Me.chkExImCountry = New System.Windows.Forms.CheckBox
        Me.chkExImState = New System.Windows.Forms.CheckBox
        Me.chkExImCity = New System.Windows.Forms.CheckBox
        Me.chkExImPostalcode = New System.Windows.Forms.CheckBox
        Me.chkExImStreetaddress = New System.Windows.Forms.CheckBox
        Me.chkExImFax = New System.Windows.Forms.CheckBox
        Me.chkExImMobilephone = New System.Windows.Forms.CheckBox
        Me.chkExImPhonenumber = New System.Windows.Forms.CheckBox
        Me.chkExImOffice = New System.Windows.Forms.CheckBox
        Me.chkExImDepartment = New System.Windows.Forms.CheckBox
        Me.chkExImTitle = New System.Windows.Forms.CheckBox
        Me.chkExImDisplayname = New System.Windows.Forms.CheckBox
        Me.chkExImLastname = New System.Windows.Forms.CheckBox
        Me.chkExImFirstname = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.btnExImUpdateUsers = New System.Windows.Forms.Button
        Me.btnExImExportUsers = New System.Windows.Forms.Button
        Me.Permissions = New System.Windows.Forms.TabPage
        Me.TabControl5 = New System.Windows.Forms.TabControl
        Me.MailboxPermissions = New System.Windows.Forms.TabPage
        Me.chkPermissionUseGridView = New System.Windows.Forms.CheckBox
        Me.chkPermissionOutlookMapping = New System.Windows.Forms.CheckBox
        Me.btnPermissionApply = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtPermissionOutput = New System.Windows.Forms.TextBox
        Me.btnPermissionGet = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.rdoPermissionRemove = New System.Windows.Forms.RadioButton
        Me.rdoPermissionGrant = New System.Windows.Forms.RadioButton
        Me.chkPermissionSendOnBehalf = New System.Windows.Forms.CheckBox
        Me.chkPermissionSendAs = New System.Windows.Forms.CheckBox
        Me.chkPermissionFullMailbox = New System.Windows.Forms.CheckBox
        Me.btnPermissionClearTrustee = New System.Windows.Forms.Button
        Me.btnPermissionClearIdentity = New System.Windows.Forms.Button
        Me.btnPermissionAddTrustee = New System.Windows.Forms.Button
        Me.btnPermissionAddIdentity = New System.Windows.Forms.Button
        Me.lstPermissonTrustee = New System.Windows.Forms.ListBox
        Me.lstPermissonIdentity = New System.Windows.Forms.ListBox
        Me.MailboxFolderPermissions = New System.Windows.Forms.TabPage
        Me.btnFoldersAddToIdentityTrustees = New System.Windows.Forms.Button
        Me.lstFoldersUsersFolder = New System.Windows.Forms.ListBox
        Me.rdoFoldersChange = New System.Windows.Forms.RadioButton
        Me.cmbFoldersAccessRights = New System.Windows.Forms.ComboBox
        Me.btnFoldersApplyPermissions = New System.Windows.Forms.Button
        Me.rdoFoldersRemove = New System.Windows.Forms.RadioButton
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.txtFoldersOutput = New System.Windows.Forms.TextBox
        Me.rdoFoldersGrant = New System.Windows.Forms.RadioButton
        Me.btnFoldersGetFolderPermission = New System.Windows.Forms.Button
        Me.Label50 = New System.Windows.Forms.Label
        Me.btnFoldersClearTrustee = New System.Windows.Forms.Button
        Me.btnFoldersAddTrustee = New System.Windows.Forms.Button
        Me.lstFoldersTrustee = New System.Windows.Forms.ListBox
        Me.lstFoldersUser = New System.Windows.Forms.ListBox
        Me.btnFoldersGetFoldersUser = New System.Windows.Forms.Button
        Me.btnFoldersAddIdentity = New System.Windows.Forms.Button
        Me.txtFoldersIdentity = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.PasswordReset = New System.Windows.Forms.TabPage
        Me.btnResetClear = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.lstResetIdentity = New System.Windows.Forms.ListBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkResetPassStrongPass = New System.Windows.Forms.CheckBox
        Me.chkResetPassNeverExpires = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkResetPassChangePassLogin = New System.Windows.Forms.CheckBox
        Me.txtResetPass = New System.Windows.Forms.TextBox
        Me.chkResetPassDisplayPass = New System.Windows.Forms.CheckBox
        Me.btnResetPass = New System.Windows.Forms.Button
        Me.btnAddUserResetPass = New System.Windows.Forms.Button
        Me.Forwarding = New System.Windows.Forms.TabPage
        Me.btnGetAllFordwards = New System.Windows.Forms.Button
        Me.btnFordwardApply = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtForwardOutput = New System.Windows.Forms.TextBox
        Me.btnForwardAddSMTPUser = New System.Windows.Forms.Button
        Me.btnForwardAddIdentity = New System.Windows.Forms.Button
        Me.chkForwardBothForwardMailbox = New System.Windows.Forms.CheckBox
        Me.rdoForwardDisable = New System.Windows.Forms.RadioButton
        Me.rdoForwardEnable = New System.Windows.Forms.RadioButton
        Me.txtForwardSMTP = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtForwardIdentity = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.SharedMailbox = New System.Windows.Forms.TabPage
        Me.TabControl3 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.txtSharedStep1Output = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.chkSharedHideFromAddressList = New System.Windows.Forms.CheckBox
        Me.btnSharedStep1CreateDistriGroup = New System.Windows.Forms.Button
        Me.txtSharedStep1NewDistriIdentitySMTP = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtSharedStep1NewDistriGroup = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.txtSharedStep1NewAlias = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.btnSharedStep1CreateShared = New System.Windows.Forms.Button
        Me.txtSharedStep1NewFriendly = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtSharedStep1NewIdentity = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.chkSharedStep4GridOut = New System.Windows.Forms.CheckBox
        Me.chkSharedStep4PermissionOutlookMapping = New System.Windows.Forms.CheckBox
        Me.btnSharedStep4GetPermissions = New System.Windows.Forms.Button
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.txtSharedStep4Output = New System.Windows.Forms.TextBox
        Me.btnSharedStep4ApplyPermissions = New System.Windows.Forms.Button
        Me.rdoSharedStep4PermissionRemove = New System.Windows.Forms.RadioButton
        Me.rdoSharedStep4PermissionGrant = New System.Windows.Forms.RadioButton
        Me.chkSharedStep4PermissionSendAs = New System.Windows.Forms.CheckBox
        Me.chkSharedStep4PermissionFullMailbox = New System.Windows.Forms.CheckBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.btnSharedStep4PermissionClearTrustee = New System.Windows.Forms.Button
        Me.btnSharedStep4PermissionAddTrustee = New System.Windows.Forms.Button
        Me.lstSharedStep4PermissonTrustee = New System.Windows.Forms.ListBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.btnSharedStep4ClearSharedMailboxes = New System.Windows.Forms.Button
        Me.btnSharedStep4GetSharedMailboxes = New System.Windows.Forms.Button
        Me.lstSharedStep4SharedMailboxes = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkSharedStep2GridOut = New System.Windows.Forms.CheckBox
        Me.btnSharedStep2GetPermissions = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.txtSharedStep2Output = New System.Windows.Forms.TextBox
        Me.btnSharedStep2ApplyPermissions = New System.Windows.Forms.Button
        Me.rdoSharedStep2PermissionRemove = New System.Windows.Forms.RadioButton
        Me.rdoSharedStep2PermissionGrant = New System.Windows.Forms.RadioButton
        Me.chkSharedStep2PermissionSendAs = New System.Windows.Forms.CheckBox
        Me.chkSharedStep2PermissionFullMailbox = New System.Windows.Forms.CheckBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.btnSharedStep2ClearDistributionGroups = New System.Windows.Forms.Button
        Me.btnSharedStep2GetDistribitionGroups = New System.Windows.Forms.Button
        Me.lstSharedStep2DistributionGroups = New System.Windows.Forms.ListBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.btnSharedStep2ClearSharedMailboxes = New System.Windows.Forms.Button
        Me.btnSharedStep2GetSharedMailboxes = New System.Windows.Forms.Button
        Me.lstSharedStep2SharedMailboxes = New System.Windows.Forms.ListBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnSharedStep3MoveMembersUserPermissions = New System.Windows.Forms.Button
        Me.btnSharedStep3RemoveUser = New System.Windows.Forms.Button
        Me.btnSharedStep3GetDistribitionMembers = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.btnSharedStep3AddUsers = New System.Windows.Forms.Button
        Me.lstSharedStep3DistributionMembers = New System.Windows.Forms.ListBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.btnSharedStep3GetDistribitionGroups = New System.Windows.Forms.Button
        Me.lstSharedStep3DistributionGroups = New System.Windows.Forms.ListBox
        Me.Reports = New System.Windows.Forms.TabPage
        Me.TabControl6 = New System.Windows.Forms.TabControl
        Me.UserReport = New System.Windows.Forms.TabPage
        Me.btnReportSaveMailboxSizes = New System.Windows.Forms.Button
        Me.btnReportViewMailboxSizes = New System.Windows.Forms.Button
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.txtReportsOutput = New System.Windows.Forms.TextBox
        Me.btnReportSaveAlias = New System.Windows.Forms.Button
        Me.btnReportViewAlias = New System.Windows.Forms.Button
        Me.MessageTracking = New System.Windows.Forms.TabPage
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.rdoMailSendFrom = New System.Windows.Forms.RadioButton
        Me.rdoMailSendTo = New System.Windows.Forms.RadioButton
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.txtMessageTrackingReportsOutput = New System.Windows.Forms.TextBox
        Me.ReportsMessageDateTo = New System.Windows.Forms.DateTimePicker
        Me.ReportsMessageDateFrom = New System.Windows.Forms.DateTimePicker
        Me.btnApplyMessageTracking = New System.Windows.Forms.Button
        Me.btnReportMessageTrackAdd = New System.Windows.Forms.Button
        Me.txtReportMessageTrackIdentity = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.MoreActions = New System.Windows.Forms.TabPage
        Me.TabControl4 = New System.Windows.Forms.TabControl
        Me.GlobalActions = New System.Windows.Forms.TabPage
        Me.btnGlobalEnableForwarding = New System.Windows.Forms.Button
        Me.Label40 = New System.Windows.Forms.Label
        Me.btnGlobalDisableForwarding = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.btnGlobalPasswordExpireEnable = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnGlobalPasswordExpireDisable = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.PurgeMailbox = New System.Windows.Forms.TabPage
        Me.btnMoreActionsPurgeMailboxes = New System.Windows.Forms.Button
        Me.Label44 = New System.Windows.Forms.Label
        Me.btnMoreActionsGetMailboxes = New System.Windows.Forms.Button
        Me.lstMoreActionsDeletedMailboxes = New System.Windows.Forms.ListBox
        Me.cmdlets = New System.Windows.Forms.TabPage
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.txtScript = New System.Windows.Forms.TextBox
        Me.panel1 = New System.Windows.Forms.Panel
        Me.btnClearRunScript = New System.Windows.Forms.Button
        Me.btnApplyRunScript = New System.Windows.Forms.Button
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.txtScriptOutput = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lstBoxUserslist = New System.Windows.Forms.ListBox
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnGetUsers = New System.Windows.Forms.Button
        Me.btnClearUserList = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnManualInputUsers = New System.Windows.Forms.Button
        Me.btnSaveAdminUsername = New System.Windows.Forms.Button
        Me.btnDeleteAdminUsername = New System.Windows.Forms.Button
        Me.cmbUserName = New System.Windows.Forms.ComboBox
        Me.btnSortAdminUsername = New System.Windows.Forms.Button
        Me.chkUnlicensedUsers = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.UserManage.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.UserDetails.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SecondaryEmailAddresses.SuspendLayout()
        Me.UpdateUser.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ChangeUserLogin.SuspendLayout()
        Me.ExportImport.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Permissions.SuspendLayout()
        Me.TabControl5.SuspendLayout()
        Me.MailboxPermissions.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.MailboxFolderPermissions.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.PasswordReset.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Forwarding.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SharedMailbox.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Reports.SuspendLayout()
        Me.TabControl6.SuspendLayout()
        Me.UserReport.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.MessageTracking.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.MoreActions.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.GlobalActions.SuspendLayout()
        Me.PurgeMailbox.SuspendLayout()
        Me.cmdlets.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem, Me.HelpToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(864, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DebugToolStripMenuItem, Me.QuitToolStripMenuItem})
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.CloseToolStripMenuItem.Text = "&Menu"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.DebugToolStripMenuItem.Text = "&Debug"
        '
        'QuitToolStripMenuItem
        '
        Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        Me.QuitToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.QuitToolStripMenuItem.Text = "&Quit"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem1.Text = "&Help"
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ViewHelpToolStripMenuItem.Text = "&View Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.UserManage)
        Me.TabControl1.Controls.Add(Me.Permissions)
        Me.TabControl1.Controls.Add(Me.PasswordReset)
        Me.TabControl1.Controls.Add(Me.Forwarding)
        Me.TabControl1.Controls.Add(Me.SharedMailbox)
        Me.TabControl1.Controls.Add(Me.Reports)
        Me.TabControl1.Controls.Add(Me.MoreActions)
        Me.TabControl1.Location = New System.Drawing.Point(259, 73)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(593, 482)
        Me.TabControl1.TabIndex = 13
        '
        'UserManage
        '
        Me.UserManage.Controls.Add(Me.TabControl2)
        Me.UserManage.Location = New System.Drawing.Point(4, 25)
        Me.UserManage.Name = "UserManage"
        Me.UserManage.Padding = New System.Windows.Forms.Padding(3)
        Me.UserManage.Size = New System.Drawing.Size(585, 453)
        Me.UserManage.TabIndex = 3
        Me.UserManage.Text = "Manage User"
        Me.UserManage.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl2.Controls.Add(Me.UserDetails)
        Me.TabControl2.Controls.Add(Me.SecondaryEmailAddresses)
        Me.TabControl2.Controls.Add(Me.UpdateUser)
        Me.TabControl2.Controls.Add(Me.ChangeUserLogin)
        Me.TabControl2.Controls.Add(Me.ExportImport)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(3, 3)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(579, 447)
        Me.TabControl2.TabIndex = 0
        '
        'UserDetails
        '
        Me.UserDetails.Controls.Add(Me.GroupBox6)
        Me.UserDetails.Controls.Add(Me.btnGetUserDetails)
        Me.UserDetails.Controls.Add(Me.btnAddUserDetails)
        Me.UserDetails.Controls.Add(Me.txtUserDetailsIdentity)
        Me.UserDetails.Controls.Add(Me.Label3)
        Me.UserDetails.Location = New System.Drawing.Point(4, 25)
        Me.UserDetails.Name = "UserDetails"
        Me.UserDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.UserDetails.Size = New System.Drawing.Size(571, 418)
        Me.UserDetails.TabIndex = 0
        Me.UserDetails.Text = "User Details"
        Me.UserDetails.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.txtUserDetailsResult)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 74)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox6.Size = New System.Drawing.Size(568, 344)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Result"
        '
        'txtUserDetailsResult
        '
        Me.txtUserDetailsResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserDetailsResult.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserDetailsResult.Location = New System.Drawing.Point(8, 21)
        Me.txtUserDetailsResult.Multiline = True
        Me.txtUserDetailsResult.Name = "txtUserDetailsResult"
        Me.txtUserDetailsResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtUserDetailsResult.Size = New System.Drawing.Size(552, 315)
        Me.txtUserDetailsResult.TabIndex = 0
        Me.txtUserDetailsResult.TabStop = False
        Me.txtUserDetailsResult.WordWrap = False
        '
        'btnGetUserDetails
        '
        Me.btnGetUserDetails.Location = New System.Drawing.Point(195, 45)
        Me.btnGetUserDetails.Name = "btnGetUserDetails"
        Me.btnGetUserDetails.Size = New System.Drawing.Size(183, 23)
        Me.btnGetUserDetails.TabIndex = 3
        Me.btnGetUserDetails.Text = "Get User Details"
        Me.btnGetUserDetails.UseVisualStyleBackColor = True
        '
        'btnAddUserDetails
        '
        Me.btnAddUserDetails.Location = New System.Drawing.Point(6, 45)
        Me.btnAddUserDetails.Name = "btnAddUserDetails"
        Me.btnAddUserDetails.Size = New System.Drawing.Size(183, 23)
        Me.btnAddUserDetails.TabIndex = 2
        Me.btnAddUserDetails.Text = "Add Selected User"
        Me.btnAddUserDetails.UseVisualStyleBackColor = True
        '
        'txtUserDetailsIdentity
        '
        Me.txtUserDetailsIdentity.Location = New System.Drawing.Point(6, 19)
        Me.txtUserDetailsIdentity.Name = "txtUserDetailsIdentity"
        Me.txtUserDetailsIdentity.Size = New System.Drawing.Size(372, 20)
        Me.txtUserDetailsIdentity.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Identity of User:"
        '
        'SecondaryEmailAddresses
        '
        Me.SecondaryEmailAddresses.Controls.Add(Me.SecEmailGetDomains)
        Me.SecondaryEmailAddresses.Controls.Add(Me.btnSecEmailSetPrimary)
        Me.SecondaryEmailAddresses.Controls.Add(Me.btnSecemailRemoveAlias)
        Me.SecondaryEmailAddresses.Controls.Add(Me.lblSecEmailPreview)
        Me.SecondaryEmailAddresses.Controls.Add(Me.Label49)
        Me.SecondaryEmailAddresses.Controls.Add(Me.Label47)
        Me.SecondaryEmailAddresses.Controls.Add(Me.lstSecEmailDomains)
        Me.SecondaryEmailAddresses.Controls.Add(Me.btnSecEmailAddAlias)
        Me.SecondaryEmailAddresses.Controls.Add(Me.txtSecEmailAlias)
        Me.SecondaryEmailAddresses.Controls.Add(Me.Label46)
        Me.SecondaryEmailAddresses.Controls.Add(Me.lstSecEmailSecondaryAdresses)
        Me.SecondaryEmailAddresses.Controls.Add(Me.btnSecEmailGetEmailaddresses)
        Me.SecondaryEmailAddresses.Controls.Add(Me.btnSecEmailAddSelectedUser)
        Me.SecondaryEmailAddresses.Controls.Add(Me.txtSecEmailDetailsIdentity)
        Me.SecondaryEmailAddresses.Controls.Add(Me.Label45)
        Me.SecondaryEmailAddresses.Location = New System.Drawing.Point(4, 25)
        Me.SecondaryEmailAddresses.Name = "SecondaryEmailAddresses"
        Me.SecondaryEmailAddresses.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondaryEmailAddresses.Size = New System.Drawing.Size(571, 418)
        Me.SecondaryEmailAddresses.TabIndex = 3
        Me.SecondaryEmailAddresses.Text = "Email Aliases"
        Me.SecondaryEmailAddresses.UseVisualStyleBackColor = True
        '
        'SecEmailGetDomains
        '
        Me.SecEmailGetDomains.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SecEmailGetDomains.Location = New System.Drawing.Point(293, 292)
        Me.SecEmailGetDomains.Name = "SecEmailGetDomains"
        Me.SecEmailGetDomains.Size = New System.Drawing.Size(270, 23)
        Me.SecEmailGetDomains.TabIndex = 14
        Me.SecEmailGetDomains.Text = "Get Domains"
        Me.SecEmailGetDomains.UseVisualStyleBackColor = True
        '
        'btnSecEmailSetPrimary
        '
        Me.btnSecEmailSetPrimary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSecEmailSetPrimary.Location = New System.Drawing.Point(6, 392)
        Me.btnSecEmailSetPrimary.Name = "btnSecEmailSetPrimary"
        Me.btnSecEmailSetPrimary.Size = New System.Drawing.Size(281, 23)
        Me.btnSecEmailSetPrimary.TabIndex = 12
        Me.btnSecEmailSetPrimary.Text = "Set Selected Alias as Primary Emailaddress"
        Me.btnSecEmailSetPrimary.UseVisualStyleBackColor = True
        '
        'btnSecemailRemoveAlias
        '
        Me.btnSecemailRemoveAlias.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSecemailRemoveAlias.Location = New System.Drawing.Point(145, 363)
        Me.btnSecemailRemoveAlias.Name = "btnSecemailRemoveAlias"
        Me.btnSecemailRemoveAlias.Size = New System.Drawing.Size(142, 23)
        Me.btnSecemailRemoveAlias.TabIndex = 11
        Me.btnSecemailRemoveAlias.Text = "Remove Selected Alias"
        Me.btnSecemailRemoveAlias.UseVisualStyleBackColor = True
        '
        'lblSecEmailPreview
        '
        Me.lblSecEmailPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSecEmailPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSecEmailPreview.Location = New System.Drawing.Point(6, 292)
        Me.lblSecEmailPreview.Name = "lblSecEmailPreview"
        Me.lblSecEmailPreview.Size = New System.Drawing.Size(281, 23)
        Me.lblSecEmailPreview.TabIndex = 7
        '
        'Label49
        '
        Me.Label49.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 279)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(213, 13)
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "Preview of email address that will be added:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(292, 3)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(106, 13)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "Accepted Domain(s):"
        '
        'lstSecEmailDomains
        '
        Me.lstSecEmailDomains.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSecEmailDomains.FormattingEnabled = True
        Me.lstSecEmailDomains.HorizontalScrollbar = True
        Me.lstSecEmailDomains.Location = New System.Drawing.Point(293, 22)
        Me.lstSecEmailDomains.Name = "lstSecEmailDomains"
        Me.lstSecEmailDomains.Size = New System.Drawing.Size(270, 238)
        Me.lstSecEmailDomains.TabIndex = 13
        '
        'btnSecEmailAddAlias
        '
        Me.btnSecEmailAddAlias.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSecEmailAddAlias.Location = New System.Drawing.Point(6, 363)
        Me.btnSecEmailAddAlias.Name = "btnSecEmailAddAlias"
        Me.btnSecEmailAddAlias.Size = New System.Drawing.Size(133, 23)
        Me.btnSecEmailAddAlias.TabIndex = 10
        Me.btnSecEmailAddAlias.Text = "Add New Alias"
        Me.btnSecEmailAddAlias.UseVisualStyleBackColor = True
        '
        'txtSecEmailAlias
        '
        Me.txtSecEmailAlias.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSecEmailAlias.Location = New System.Drawing.Point(6, 337)
        Me.txtSecEmailAlias.Name = "txtSecEmailAlias"
        Me.txtSecEmailAlias.Size = New System.Drawing.Size(281, 20)
        Me.txtSecEmailAlias.TabIndex = 9
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(6, 321)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(57, 13)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "New Alias:"
        '
        'lstSecEmailSecondaryAdresses
        '
        Me.lstSecEmailSecondaryAdresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSecEmailSecondaryAdresses.FormattingEnabled = True
        Me.lstSecEmailSecondaryAdresses.HorizontalScrollbar = True
        Me.lstSecEmailSecondaryAdresses.Location = New System.Drawing.Point(6, 74)
        Me.lstSecEmailSecondaryAdresses.Name = "lstSecEmailSecondaryAdresses"
        Me.lstSecEmailSecondaryAdresses.Size = New System.Drawing.Size(281, 186)
        Me.lstSecEmailSecondaryAdresses.TabIndex = 5
        '
        'btnSecEmailGetEmailaddresses
        '
        Me.btnSecEmailGetEmailaddresses.Location = New System.Drawing.Point(134, 45)
        Me.btnSecEmailGetEmailaddresses.Name = "btnSecEmailGetEmailaddresses"
        Me.btnSecEmailGetEmailaddresses.Size = New System.Drawing.Size(153, 23)
        Me.btnSecEmailGetEmailaddresses.TabIndex = 4
        Me.btnSecEmailGetEmailaddresses.Text = "Get Current Email Aliases"
        Me.btnSecEmailGetEmailaddresses.UseVisualStyleBackColor = True
        '
        'btnSecEmailAddSelectedUser
        '
        Me.btnSecEmailAddSelectedUser.Location = New System.Drawing.Point(6, 45)
        Me.btnSecEmailAddSelectedUser.Name = "btnSecEmailAddSelectedUser"
        Me.btnSecEmailAddSelectedUser.Size = New System.Drawing.Size(122, 23)
        Me.btnSecEmailAddSelectedUser.TabIndex = 3
        Me.btnSecEmailAddSelectedUser.Text = "Add Selected User"
        Me.btnSecEmailAddSelectedUser.UseVisualStyleBackColor = True
        '
        'txtSecEmailDetailsIdentity
        '
        Me.txtSecEmailDetailsIdentity.Location = New System.Drawing.Point(6, 19)
        Me.txtSecEmailDetailsIdentity.Name = "txtSecEmailDetailsIdentity"
        Me.txtSecEmailDetailsIdentity.Size = New System.Drawing.Size(281, 20)
        Me.txtSecEmailDetailsIdentity.TabIndex = 2
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(3, 3)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(81, 13)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Identity of User:"
        '
        'UpdateUser
        '
        Me.UpdateUser.Controls.Add(Me.Panel2)
        Me.UpdateUser.Controls.Add(Me.lstUpdateUserIdentity)
        Me.UpdateUser.Controls.Add(Me.btnUpdateUserClearIdentity)
        Me.UpdateUser.Controls.Add(Me.btnUpdateUserApplyUpdate)
        Me.UpdateUser.Controls.Add(Me.btnUpdateUserGetUserDetails)
        Me.UpdateUser.Controls.Add(Me.btnUpdateUserAddUser)
        Me.UpdateUser.Controls.Add(Me.Label29)
        Me.UpdateUser.Location = New System.Drawing.Point(4, 25)
        Me.UpdateUser.Name = "UpdateUser"
        Me.UpdateUser.Padding = New System.Windows.Forms.Padding(3)
        Me.UpdateUser.Size = New System.Drawing.Size(571, 418)
        Me.UpdateUser.TabIndex = 2
        Me.UpdateUser.Text = "Update User"
        Me.UpdateUser.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.chkUpdateUser15)
        Me.Panel2.Controls.Add(Me.chkUpdateUser14)
        Me.Panel2.Controls.Add(Me.chkUpdateUser13)
        Me.Panel2.Controls.Add(Me.chkUpdateUser12)
        Me.Panel2.Controls.Add(Me.chkUpdateUser11)
        Me.Panel2.Controls.Add(Me.chkUpdateUser10)
        Me.Panel2.Controls.Add(Me.chkUpdateUser09)
        Me.Panel2.Controls.Add(Me.chkUpdateUser08)
        Me.Panel2.Controls.Add(Me.chkUpdateUser07)
        Me.Panel2.Controls.Add(Me.chkUpdateUser06)
        Me.Panel2.Controls.Add(Me.chkUpdateUser05)
        Me.Panel2.Controls.Add(Me.chkUpdateUser04)
        Me.Panel2.Controls.Add(Me.chkUpdateUser03)
        Me.Panel2.Controls.Add(Me.chkUpdateUser02)
        Me.Panel2.Controls.Add(Me.chkUpdateUser01)
        Me.Panel2.Controls.Add(Me.cmbUpdateUserCountry)
        Me.Panel2.Controls.Add(Me.cmbUpdateUserLocation)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.txtUpdateUserState)
        Me.Panel2.Controls.Add(Me.txtUpdateUserCity)
        Me.Panel2.Controls.Add(Me.txtUpdateUserPostalCode)
        Me.Panel2.Controls.Add(Me.txtUpdateUserStreetAddress)
        Me.Panel2.Controls.Add(Me.txtUpdateUserFax)
        Me.Panel2.Controls.Add(Me.txtUpdateUserMobileNumber)
        Me.Panel2.Controls.Add(Me.txtUpdateUserPhoneNumber)
        Me.Panel2.Controls.Add(Me.txtUpdateUserOffice)
        Me.Panel2.Controls.Add(Me.txtUpdateUserDepartment)
        Me.Panel2.Controls.Add(Me.txtUpdateUserTitle)
        Me.Panel2.Controls.Add(Me.txtUpdateUserDisplayName)
        Me.Panel2.Controls.Add(Me.txtUpdateUserLastName)
        Me.Panel2.Controls.Add(Me.txtUpdateUserFirstName)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(340, 334)
        Me.Panel2.TabIndex = 1
        '
        'chkUpdateUser15
        '
        Me.chkUpdateUser15.AutoSize = True
        Me.chkUpdateUser15.Location = New System.Drawing.Point(304, 318)
        Me.chkUpdateUser15.Name = "chkUpdateUser15"
        Me.chkUpdateUser15.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser15.TabIndex = 138
        Me.chkUpdateUser15.TabStop = False
        Me.chkUpdateUser15.UseVisualStyleBackColor = True
        '
        'chkUpdateUser14
        '
        Me.chkUpdateUser14.AutoSize = True
        Me.chkUpdateUser14.Location = New System.Drawing.Point(304, 295)
        Me.chkUpdateUser14.Name = "chkUpdateUser14"
        Me.chkUpdateUser14.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser14.TabIndex = 135
        Me.chkUpdateUser14.TabStop = False
        Me.chkUpdateUser14.UseVisualStyleBackColor = True
        '
        'chkUpdateUser13
        '
        Me.chkUpdateUser13.AutoSize = True
        Me.chkUpdateUser13.Location = New System.Drawing.Point(304, 273)
        Me.chkUpdateUser13.Name = "chkUpdateUser13"
        Me.chkUpdateUser13.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser13.TabIndex = 132
        Me.chkUpdateUser13.TabStop = False
        Me.chkUpdateUser13.UseVisualStyleBackColor = True
        '
        'chkUpdateUser12
        '
        Me.chkUpdateUser12.AutoSize = True
        Me.chkUpdateUser12.Location = New System.Drawing.Point(304, 251)
        Me.chkUpdateUser12.Name = "chkUpdateUser12"
        Me.chkUpdateUser12.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser12.TabIndex = 129
        Me.chkUpdateUser12.TabStop = False
        Me.chkUpdateUser12.UseVisualStyleBackColor = True
        '
        'chkUpdateUser11
        '
        Me.chkUpdateUser11.AutoSize = True
        Me.chkUpdateUser11.Location = New System.Drawing.Point(304, 229)
        Me.chkUpdateUser11.Name = "chkUpdateUser11"
        Me.chkUpdateUser11.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser11.TabIndex = 126
        Me.chkUpdateUser11.TabStop = False
        Me.chkUpdateUser11.UseVisualStyleBackColor = True
        '
        'chkUpdateUser10
        '
        Me.chkUpdateUser10.AutoSize = True
        Me.chkUpdateUser10.Location = New System.Drawing.Point(304, 207)
        Me.chkUpdateUser10.Name = "chkUpdateUser10"
        Me.chkUpdateUser10.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser10.TabIndex = 123
        Me.chkUpdateUser10.TabStop = False
        Me.chkUpdateUser10.UseVisualStyleBackColor = True
        '
        'chkUpdateUser09
        '
        Me.chkUpdateUser09.AutoSize = True
        Me.chkUpdateUser09.Location = New System.Drawing.Point(304, 185)
        Me.chkUpdateUser09.Name = "chkUpdateUser09"
        Me.chkUpdateUser09.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser09.TabIndex = 120
        Me.chkUpdateUser09.TabStop = False
        Me.chkUpdateUser09.UseVisualStyleBackColor = True
        '
        'chkUpdateUser08
        '
        Me.chkUpdateUser08.AutoSize = True
        Me.chkUpdateUser08.Location = New System.Drawing.Point(304, 163)
        Me.chkUpdateUser08.Name = "chkUpdateUser08"
        Me.chkUpdateUser08.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser08.TabIndex = 117
        Me.chkUpdateUser08.TabStop = False
        Me.chkUpdateUser08.UseVisualStyleBackColor = True
        '
        'chkUpdateUser07
        '
        Me.chkUpdateUser07.AutoSize = True
        Me.chkUpdateUser07.Location = New System.Drawing.Point(304, 141)
        Me.chkUpdateUser07.Name = "chkUpdateUser07"
        Me.chkUpdateUser07.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser07.TabIndex = 114
        Me.chkUpdateUser07.TabStop = False
        Me.chkUpdateUser07.UseVisualStyleBackColor = True
        '
        'chkUpdateUser06
        '
        Me.chkUpdateUser06.AutoSize = True
        Me.chkUpdateUser06.Location = New System.Drawing.Point(304, 119)
        Me.chkUpdateUser06.Name = "chkUpdateUser06"
        Me.chkUpdateUser06.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser06.TabIndex = 111
        Me.chkUpdateUser06.TabStop = False
        Me.chkUpdateUser06.UseVisualStyleBackColor = True
        '
        'chkUpdateUser05
        '
        Me.chkUpdateUser05.AutoSize = True
        Me.chkUpdateUser05.Location = New System.Drawing.Point(304, 97)
        Me.chkUpdateUser05.Name = "chkUpdateUser05"
        Me.chkUpdateUser05.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser05.TabIndex = 108
        Me.chkUpdateUser05.TabStop = False
        Me.chkUpdateUser05.UseVisualStyleBackColor = True
        '
        'chkUpdateUser04
        '
        Me.chkUpdateUser04.AutoSize = True
        Me.chkUpdateUser04.Location = New System.Drawing.Point(304, 75)
        Me.chkUpdateUser04.Name = "chkUpdateUser04"
        Me.chkUpdateUser04.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser04.TabIndex = 105
        Me.chkUpdateUser04.TabStop = False
        Me.chkUpdateUser04.UseVisualStyleBackColor = True
        '
        'chkUpdateUser03
        '
        Me.chkUpdateUser03.AutoSize = True
        Me.chkUpdateUser03.Location = New System.Drawing.Point(304, 53)
        Me.chkUpdateUser03.Name = "chkUpdateUser03"
        Me.chkUpdateUser03.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser03.TabIndex = 102
        Me.chkUpdateUser03.TabStop = False
        Me.chkUpdateUser03.UseVisualStyleBackColor = True
        '
        'chkUpdateUser02
        '
        Me.chkUpdateUser02.AutoSize = True
        Me.chkUpdateUser02.Location = New System.Drawing.Point(304, 31)
        Me.chkUpdateUser02.Name = "chkUpdateUser02"
        Me.chkUpdateUser02.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser02.TabIndex = 99
        Me.chkUpdateUser02.TabStop = False
        Me.chkUpdateUser02.UseVisualStyleBackColor = True
        '
        'chkUpdateUser01
        '
        Me.chkUpdateUser01.AutoSize = True
        Me.chkUpdateUser01.Location = New System.Drawing.Point(304, 9)
        Me.chkUpdateUser01.Name = "chkUpdateUser01"
        Me.chkUpdateUser01.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateUser01.TabIndex = 96
        Me.chkUpdateUser01.TabStop = False
        Me.chkUpdateUser01.UseVisualStyleBackColor = True
        '
        'cmbUpdateUserCountry
        '
        Me.cmbUpdateUserCountry.FormattingEnabled = True
        Me.cmbUpdateUserCountry.Location = New System.Drawing.Point(95, 292)
        Me.cmbUpdateUserCountry.MaxLength = 128
        Me.cmbUpdateUserCountry.Name = "cmbUpdateUserCountry"
        Me.cmbUpdateUserCountry.Size = New System.Drawing.Size(203, 21)
        Me.cmbUpdateUserCountry.TabIndex = 134
        '
        'cmbUpdateUserLocation
        '
        Me.cmbUpdateUserLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUpdateUserLocation.FormattingEnabled = True
        Me.cmbUpdateUserLocation.Location = New System.Drawing.Point(95, 315)
        Me.cmbUpdateUserLocation.Name = "cmbUpdateUserLocation"
        Me.cmbUpdateUserLocation.Size = New System.Drawing.Size(203, 21)
        Me.cmbUpdateUserLocation.TabIndex = 137
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(0, 318)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(73, 13)
        Me.Label30.TabIndex = 136
        Me.Label30.Text = "User Location"
        '
        'txtUpdateUserState
        '
        Me.txtUpdateUserState.Location = New System.Drawing.Point(95, 270)
        Me.txtUpdateUserState.MaxLength = 128
        Me.txtUpdateUserState.Name = "txtUpdateUserState"
        Me.txtUpdateUserState.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserState.TabIndex = 131
        Me.txtUpdateUserState.WordWrap = False
        '
        'txtUpdateUserCity
        '
        Me.txtUpdateUserCity.Location = New System.Drawing.Point(95, 248)
        Me.txtUpdateUserCity.MaxLength = 128
        Me.txtUpdateUserCity.Name = "txtUpdateUserCity"
        Me.txtUpdateUserCity.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserCity.TabIndex = 128
        Me.txtUpdateUserCity.WordWrap = False
        '
        'txtUpdateUserPostalCode
        '
        Me.txtUpdateUserPostalCode.Location = New System.Drawing.Point(95, 226)
        Me.txtUpdateUserPostalCode.MaxLength = 40
        Me.txtUpdateUserPostalCode.Name = "txtUpdateUserPostalCode"
        Me.txtUpdateUserPostalCode.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserPostalCode.TabIndex = 125
        Me.txtUpdateUserPostalCode.WordWrap = False
        '
        'txtUpdateUserStreetAddress
        '
        Me.txtUpdateUserStreetAddress.Location = New System.Drawing.Point(95, 204)
        Me.txtUpdateUserStreetAddress.MaxLength = 128
        Me.txtUpdateUserStreetAddress.Name = "txtUpdateUserStreetAddress"
        Me.txtUpdateUserStreetAddress.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserStreetAddress.TabIndex = 122
        Me.txtUpdateUserStreetAddress.WordWrap = False
        '
        'txtUpdateUserFax
        '
        Me.txtUpdateUserFax.Location = New System.Drawing.Point(95, 182)
        Me.txtUpdateUserFax.MaxLength = 64
        Me.txtUpdateUserFax.Name = "txtUpdateUserFax"
        Me.txtUpdateUserFax.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserFax.TabIndex = 119
        Me.txtUpdateUserFax.WordWrap = False
        '
        'txtUpdateUserMobileNumber
        '
        Me.txtUpdateUserMobileNumber.Location = New System.Drawing.Point(95, 160)
        Me.txtUpdateUserMobileNumber.MaxLength = 64
        Me.txtUpdateUserMobileNumber.Name = "txtUpdateUserMobileNumber"
        Me.txtUpdateUserMobileNumber.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserMobileNumber.TabIndex = 116
        Me.txtUpdateUserMobileNumber.WordWrap = False
        '
        'txtUpdateUserPhoneNumber
        '
        Me.txtUpdateUserPhoneNumber.Location = New System.Drawing.Point(95, 138)
        Me.txtUpdateUserPhoneNumber.MaxLength = 64
        Me.txtUpdateUserPhoneNumber.Name = "txtUpdateUserPhoneNumber"
        Me.txtUpdateUserPhoneNumber.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserPhoneNumber.TabIndex = 113
        Me.txtUpdateUserPhoneNumber.WordWrap = False
        '
        'txtUpdateUserOffice
        '
        Me.txtUpdateUserOffice.Location = New System.Drawing.Point(95, 116)
        Me.txtUpdateUserOffice.MaxLength = 64
        Me.txtUpdateUserOffice.Name = "txtUpdateUserOffice"
        Me.txtUpdateUserOffice.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserOffice.TabIndex = 110
        Me.txtUpdateUserOffice.WordWrap = False
        InitializeLoginExportAndPermissionLayout()
        InitializePasswordForwardingAndSharedLayout()
        InitializeReportsActionsAndScriptLayout()
    End Sub

End Class
