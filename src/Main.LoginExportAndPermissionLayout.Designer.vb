Partial Class Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeLoginExportAndPermissionLayout()
        '
        'txtUpdateUserDepartment
        '
        Me.txtUpdateUserDepartment.Location = New System.Drawing.Point(95, 94)
        Me.txtUpdateUserDepartment.MaxLength = 64
        Me.txtUpdateUserDepartment.Name = "txtUpdateUserDepartment"
        Me.txtUpdateUserDepartment.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserDepartment.TabIndex = 107
        Me.txtUpdateUserDepartment.WordWrap = False
        '
        'txtUpdateUserTitle
        '
        Me.txtUpdateUserTitle.Location = New System.Drawing.Point(95, 72)
        Me.txtUpdateUserTitle.MaxLength = 64
        Me.txtUpdateUserTitle.Name = "txtUpdateUserTitle"
        Me.txtUpdateUserTitle.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserTitle.TabIndex = 104
        Me.txtUpdateUserTitle.WordWrap = False
        '
        'txtUpdateUserDisplayName
        '
        Me.txtUpdateUserDisplayName.Location = New System.Drawing.Point(95, 50)
        Me.txtUpdateUserDisplayName.MaxLength = 256
        Me.txtUpdateUserDisplayName.Name = "txtUpdateUserDisplayName"
        Me.txtUpdateUserDisplayName.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserDisplayName.TabIndex = 101
        Me.txtUpdateUserDisplayName.WordWrap = False
        '
        'txtUpdateUserLastName
        '
        Me.txtUpdateUserLastName.Location = New System.Drawing.Point(95, 28)
        Me.txtUpdateUserLastName.MaxLength = 64
        Me.txtUpdateUserLastName.Name = "txtUpdateUserLastName"
        Me.txtUpdateUserLastName.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserLastName.TabIndex = 98
        Me.txtUpdateUserLastName.WordWrap = False
        '
        'txtUpdateUserFirstName
        '
        Me.txtUpdateUserFirstName.Location = New System.Drawing.Point(95, 6)
        Me.txtUpdateUserFirstName.MaxLength = 64
        Me.txtUpdateUserFirstName.Name = "txtUpdateUserFirstName"
        Me.txtUpdateUserFirstName.Size = New System.Drawing.Size(203, 20)
        Me.txtUpdateUserFirstName.TabIndex = 95
        Me.txtUpdateUserFirstName.WordWrap = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(0, 295)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 13)
        Me.Label27.TabIndex = 133
        Me.Label27.Text = "CountryOrRegion"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(0, 273)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(85, 13)
        Me.Label28.TabIndex = 130
        Me.Label28.Text = "StateOrProvince"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(0, 251)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 13)
        Me.Label23.TabIndex = 127
        Me.Label23.Text = "City"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(0, 229)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 13)
        Me.Label24.TabIndex = 124
        Me.Label24.Text = "PostalCode"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(0, 207)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(73, 13)
        Me.Label25.TabIndex = 121
        Me.Label25.Text = "StreetAddress"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(0, 185)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 13)
        Me.Label26.TabIndex = 118
        Me.Label26.Text = "Fax"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(0, 163)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(69, 13)
        Me.Label19.TabIndex = 115
        Me.Label19.Text = "MobilePhone"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(0, 141)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 13)
        Me.Label20.TabIndex = 112
        Me.Label20.Text = "PhoneNumber"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(0, 119)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 109
        Me.Label21.Text = "Office"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(0, 97)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 106
        Me.Label22.Text = "Department"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(0, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(27, 13)
        Me.Label17.TabIndex = 103
        Me.Label17.Text = "Title"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(0, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 13)
        Me.Label18.TabIndex = 100
        Me.Label18.Text = "DisplayName"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(0, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 13)
        Me.Label16.TabIndex = 97
        Me.Label16.Text = "LastName"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(0, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "FirstName"
        '
        'lstUpdateUserIdentity
        '
        Me.lstUpdateUserIdentity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstUpdateUserIdentity.FormattingEnabled = True
        Me.lstUpdateUserIdentity.HorizontalScrollbar = True
        Me.lstUpdateUserIdentity.Location = New System.Drawing.Point(345, 17)
        Me.lstUpdateUserIdentity.Name = "lstUpdateUserIdentity"
        Me.lstUpdateUserIdentity.Size = New System.Drawing.Size(226, 303)
        Me.lstUpdateUserIdentity.TabIndex = 8
        '
        'btnUpdateUserClearIdentity
        '
        Me.btnUpdateUserClearIdentity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateUserClearIdentity.Location = New System.Drawing.Point(348, 392)
        Me.btnUpdateUserClearIdentity.Name = "btnUpdateUserClearIdentity"
        Me.btnUpdateUserClearIdentity.Size = New System.Drawing.Size(220, 23)
        Me.btnUpdateUserClearIdentity.TabIndex = 7
        Me.btnUpdateUserClearIdentity.Text = "Clear"
        Me.btnUpdateUserClearIdentity.UseVisualStyleBackColor = True
        '
        'btnUpdateUserApplyUpdate
        '
        Me.btnUpdateUserApplyUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateUserApplyUpdate.Location = New System.Drawing.Point(166, 392)
        Me.btnUpdateUserApplyUpdate.Name = "btnUpdateUserApplyUpdate"
        Me.btnUpdateUserApplyUpdate.Size = New System.Drawing.Size(156, 23)
        Me.btnUpdateUserApplyUpdate.TabIndex = 5
        Me.btnUpdateUserApplyUpdate.Text = "Update User(s) Details"
        Me.btnUpdateUserApplyUpdate.UseVisualStyleBackColor = True
        '
        'btnUpdateUserGetUserDetails
        '
        Me.btnUpdateUserGetUserDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateUserGetUserDetails.Location = New System.Drawing.Point(6, 392)
        Me.btnUpdateUserGetUserDetails.Name = "btnUpdateUserGetUserDetails"
        Me.btnUpdateUserGetUserDetails.Size = New System.Drawing.Size(156, 23)
        Me.btnUpdateUserGetUserDetails.TabIndex = 4
        Me.btnUpdateUserGetUserDetails.Text = "Get Selected User Details"
        Me.btnUpdateUserGetUserDetails.UseVisualStyleBackColor = True
        '
        'btnUpdateUserAddUser
        '
        Me.btnUpdateUserAddUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateUserAddUser.Location = New System.Drawing.Point(348, 363)
        Me.btnUpdateUserAddUser.Name = "btnUpdateUserAddUser"
        Me.btnUpdateUserAddUser.Size = New System.Drawing.Size(220, 23)
        Me.btnUpdateUserAddUser.TabIndex = 6
        Me.btnUpdateUserAddUser.Text = "Add Selected User(s)"
        Me.btnUpdateUserAddUser.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(342, 3)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(92, 13)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Identity of User(s):"
        '
        'ChangeUserLogin
        '
        Me.ChangeUserLogin.Controls.Add(Me.lblChangeLoginPreview)
        Me.ChangeUserLogin.Controls.Add(Me.Label14)
        Me.ChangeUserLogin.Controls.Add(Me.btnChangeLoginApply)
        Me.ChangeUserLogin.Controls.Add(Me.Label13)
        Me.ChangeUserLogin.Controls.Add(Me.Label12)
        Me.ChangeUserLogin.Controls.Add(Me.btnChangeLoginClearUser)
        Me.ChangeUserLogin.Controls.Add(Me.lstChangeLoginIdentity)
        Me.ChangeUserLogin.Controls.Add(Me.btnChangeUserAddUser)
        Me.ChangeUserLogin.Controls.Add(Me.btnChangeLoginGetDomains)
        Me.ChangeUserLogin.Controls.Add(Me.lstChangeLoginDomains)
        Me.ChangeUserLogin.Location = New System.Drawing.Point(4, 25)
        Me.ChangeUserLogin.Name = "ChangeUserLogin"
        Me.ChangeUserLogin.Padding = New System.Windows.Forms.Padding(3)
        Me.ChangeUserLogin.Size = New System.Drawing.Size(571, 418)
        Me.ChangeUserLogin.TabIndex = 1
        Me.ChangeUserLogin.Text = "Change Primary Login"
        Me.ChangeUserLogin.UseVisualStyleBackColor = True
        '
        'lblChangeLoginPreview
        '
        Me.lblChangeLoginPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblChangeLoginPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblChangeLoginPreview.Location = New System.Drawing.Point(295, 359)
        Me.lblChangeLoginPreview.Name = "lblChangeLoginPreview"
        Me.lblChangeLoginPreview.Size = New System.Drawing.Size(270, 23)
        Me.lblChangeLoginPreview.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(295, 346)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(144, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Preview of new primary login:"
        '
        'btnChangeLoginApply
        '
        Me.btnChangeLoginApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChangeLoginApply.Location = New System.Drawing.Point(295, 392)
        Me.btnChangeLoginApply.Name = "btnChangeLoginApply"
        Me.btnChangeLoginApply.Size = New System.Drawing.Size(270, 23)
        Me.btnChangeLoginApply.TabIndex = 8
        Me.btnChangeLoginApply.Text = "Apply Change Primary Login"
        Me.btnChangeLoginApply.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(292, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Accepted Domain(s):"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Identity of User(s):"
        '
        'btnChangeLoginClearUser
        '
        Me.btnChangeLoginClearUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChangeLoginClearUser.Location = New System.Drawing.Point(149, 392)
        Me.btnChangeLoginClearUser.Name = "btnChangeLoginClearUser"
        Me.btnChangeLoginClearUser.Size = New System.Drawing.Size(127, 23)
        Me.btnChangeLoginClearUser.TabIndex = 3
        Me.btnChangeLoginClearUser.Text = "Clear"
        Me.btnChangeLoginClearUser.UseVisualStyleBackColor = True
        '
        'lstChangeLoginIdentity
        '
        Me.lstChangeLoginIdentity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstChangeLoginIdentity.FormattingEnabled = True
        Me.lstChangeLoginIdentity.HorizontalScrollbar = True
        Me.lstChangeLoginIdentity.Location = New System.Drawing.Point(6, 19)
        Me.lstChangeLoginIdentity.Name = "lstChangeLoginIdentity"
        Me.lstChangeLoginIdentity.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstChangeLoginIdentity.Size = New System.Drawing.Size(270, 355)
        Me.lstChangeLoginIdentity.TabIndex = 1
        '
        'btnChangeUserAddUser
        '
        Me.btnChangeUserAddUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChangeUserAddUser.Location = New System.Drawing.Point(6, 392)
        Me.btnChangeUserAddUser.Name = "btnChangeUserAddUser"
        Me.btnChangeUserAddUser.Size = New System.Drawing.Size(137, 23)
        Me.btnChangeUserAddUser.TabIndex = 2
        Me.btnChangeUserAddUser.Text = "Add Selected User(s)"
        Me.btnChangeUserAddUser.UseVisualStyleBackColor = True
        '
        'btnChangeLoginGetDomains
        '
        Me.btnChangeLoginGetDomains.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChangeLoginGetDomains.Location = New System.Drawing.Point(295, 245)
        Me.btnChangeLoginGetDomains.Name = "btnChangeLoginGetDomains"
        Me.btnChangeLoginGetDomains.Size = New System.Drawing.Size(270, 23)
        Me.btnChangeLoginGetDomains.TabIndex = 6
        Me.btnChangeLoginGetDomains.Text = "Get Domains"
        Me.btnChangeLoginGetDomains.UseVisualStyleBackColor = True
        '
        'lstChangeLoginDomains
        '
        Me.lstChangeLoginDomains.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstChangeLoginDomains.FormattingEnabled = True
        Me.lstChangeLoginDomains.HorizontalScrollbar = True
        Me.lstChangeLoginDomains.Location = New System.Drawing.Point(295, 19)
        Me.lstChangeLoginDomains.Name = "lstChangeLoginDomains"
        Me.lstChangeLoginDomains.Size = New System.Drawing.Size(270, 212)
        Me.lstChangeLoginDomains.TabIndex = 5
        '
        'ExportImport
        '
        Me.ExportImport.Controls.Add(Me.chkExImDirectImport)
        Me.ExportImport.Controls.Add(Me.chkExImDirectExport)
        Me.ExportImport.Controls.Add(Me.Testbutton)
        Me.ExportImport.Controls.Add(Me.btnExImOpenCVSInExcel)
        Me.ExportImport.Controls.Add(Me.chkExImOpenInExcel)
        Me.ExportImport.Controls.Add(Me.btnExImUpdateContacts)
        Me.ExportImport.Controls.Add(Me.btnExImExportContacts)
        Me.ExportImport.Controls.Add(Me.btnExImSelectDeselect)
        Me.ExportImport.Controls.Add(Me.Panel3)
        Me.ExportImport.Controls.Add(Me.btnExImUpdateUsers)
        Me.ExportImport.Controls.Add(Me.btnExImExportUsers)
        Me.ExportImport.Location = New System.Drawing.Point(4, 25)
        Me.ExportImport.Name = "ExportImport"
        Me.ExportImport.Padding = New System.Windows.Forms.Padding(3)
        Me.ExportImport.Size = New System.Drawing.Size(571, 418)
        Me.ExportImport.TabIndex = 4
        Me.ExportImport.Text = "Export / Import"
        Me.ExportImport.UseVisualStyleBackColor = True
        '
        'chkExImDirectImport
        '
        Me.chkExImDirectImport.Location = New System.Drawing.Point(137, 105)
        Me.chkExImDirectImport.Name = "chkExImDirectImport"
        Me.chkExImDirectImport.Size = New System.Drawing.Size(185, 49)
        Me.chkExImDirectImport.TabIndex = 146
        Me.chkExImDirectImport.TabStop = False
        Me.chkExImDirectImport.Text = "Update / import Users / Contacts with processing CSV"
        Me.ToolTip1.SetToolTip(Me.chkExImDirectImport, "When Processing is used the CSV received from Exchange Online" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is processed by a CSV engine within Office 365" & _
        " Gui Manager." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default this is not used." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This option will enable this option." & _
        "")
        Me.chkExImDirectImport.UseVisualStyleBackColor = True
        '
        'chkExImDirectExport
        '
        Me.chkExImDirectExport.Location = New System.Drawing.Point(137, 65)
        Me.chkExImDirectExport.Name = "chkExImDirectExport"
        Me.chkExImDirectExport.Size = New System.Drawing.Size(185, 49)
        Me.chkExImDirectExport.TabIndex = 145
        Me.chkExImDirectExport.TabStop = False
        Me.chkExImDirectExport.Text = "Export Users directly without processing CSV"
        Me.ToolTip1.SetToolTip(Me.chkExImDirectExport, "When Processing is used the CSV received from Exchange Online" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is processed by a CSV engine within Office 365" & _
        " Gui Manager." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default this is used." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This option will disable this option." & _
        "")
        Me.chkExImDirectExport.UseVisualStyleBackColor = True
        '
        'Testbutton
        '
        Me.Testbutton.Location = New System.Drawing.Point(3, 369)
        Me.Testbutton.Name = "Testbutton"
        Me.Testbutton.Size = New System.Drawing.Size(75, 23)
        Me.Testbutton.TabIndex = 144
        Me.Testbutton.Text = "TestButton"
        Me.Testbutton.UseVisualStyleBackColor = True
        Me.Testbutton.Visible = False
        '
        'btnExImOpenCVSInExcel
        '
        Me.btnExImOpenCVSInExcel.Location = New System.Drawing.Point(137, 340)
        Me.btnExImOpenCVSInExcel.Name = "btnExImOpenCVSInExcel"
        Me.btnExImOpenCVSInExcel.Size = New System.Drawing.Size(185, 23)
        Me.btnExImOpenCVSInExcel.TabIndex = 143
        Me.btnExImOpenCVSInExcel.Text = "Select CSV and open in Excel"
        Me.btnExImOpenCVSInExcel.UseVisualStyleBackColor = True
        '
        'chkExImOpenInExcel
        '
        Me.chkExImOpenInExcel.AutoSize = True
        Me.chkExImOpenInExcel.Location = New System.Drawing.Point(137, 33)
        Me.chkExImOpenInExcel.Name = "chkExImOpenInExcel"
        Me.chkExImOpenInExcel.Size = New System.Drawing.Size(148, 17)
        Me.chkExImOpenInExcel.TabIndex = 141
        Me.chkExImOpenInExcel.TabStop = False
        Me.chkExImOpenInExcel.Text = "After Export open in Excel"
        Me.chkExImOpenInExcel.UseVisualStyleBackColor = True
        '
        'btnExImUpdateContacts
        '
        Me.btnExImUpdateContacts.Location = New System.Drawing.Point(137, 293)
        Me.btnExImUpdateContacts.Name = "btnExImUpdateContacts"
        Me.btnExImUpdateContacts.Size = New System.Drawing.Size(185, 23)
        Me.btnExImUpdateContacts.TabIndex = 20
        Me.btnExImUpdateContacts.Text = "Update/Import Contacts from CSV"
        Me.btnExImUpdateContacts.UseVisualStyleBackColor = True
        '
        'btnExImExportContacts
        '
        Me.btnExImExportContacts.Location = New System.Drawing.Point(137, 264)
        Me.btnExImExportContacts.Name = "btnExImExportContacts"
        Me.btnExImExportContacts.Size = New System.Drawing.Size(185, 23)
        Me.btnExImExportContacts.TabIndex = 18
        Me.btnExImExportContacts.Text = "Export Contacts to CSV"
        Me.btnExImExportContacts.UseVisualStyleBackColor = True
        '
        'btnExImSelectDeselect
        '
        Me.btnExImSelectDeselect.Location = New System.Drawing.Point(137, 7)
        Me.btnExImSelectDeselect.Name = "btnExImSelectDeselect"
        Me.btnExImSelectDeselect.Size = New System.Drawing.Size(185, 23)
        Me.btnExImSelectDeselect.TabIndex = 12
        Me.btnExImSelectDeselect.Text = "Select / Deselect All"
        Me.btnExImSelectDeselect.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.chkExImManager)
        Me.Panel3.Controls.Add(Me.Label69)
        Me.Panel3.Controls.Add(Me.chkExImCompany)
        Me.Panel3.Controls.Add(Me.chkExImCountry)
        Me.Panel3.Controls.Add(Me.chkExImState)
        Me.Panel3.Controls.Add(Me.chkExImCity)
        Me.Panel3.Controls.Add(Me.chkExImPostalcode)
        Me.Panel3.Controls.Add(Me.chkExImStreetaddress)
        Me.Panel3.Controls.Add(Me.chkExImFax)
        Me.Panel3.Controls.Add(Me.chkExImMobilephone)
        Me.Panel3.Controls.Add(Me.chkExImPhonenumber)
        Me.Panel3.Controls.Add(Me.chkExImOffice)
        Me.Panel3.Controls.Add(Me.chkExImDepartment)
        Me.Panel3.Controls.Add(Me.chkExImTitle)
        Me.Panel3.Controls.Add(Me.chkExImDisplayname)
        Me.Panel3.Controls.Add(Me.chkExImLastname)
        Me.Panel3.Controls.Add(Me.chkExImFirstname)
        Me.Panel3.Controls.Add(Me.Label54)
        Me.Panel3.Controls.Add(Me.Label55)
        Me.Panel3.Controls.Add(Me.Label56)
        Me.Panel3.Controls.Add(Me.Label57)
        Me.Panel3.Controls.Add(Me.Label58)
        Me.Panel3.Controls.Add(Me.Label59)
        Me.Panel3.Controls.Add(Me.Label60)
        Me.Panel3.Controls.Add(Me.Label61)
        Me.Panel3.Controls.Add(Me.Label62)
        Me.Panel3.Controls.Add(Me.Label63)
        Me.Panel3.Controls.Add(Me.Label64)
        Me.Panel3.Controls.Add(Me.Label65)
        Me.Panel3.Controls.Add(Me.Label66)
        Me.Panel3.Controls.Add(Me.Label67)
        Me.Panel3.Controls.Add(Me.Label68)
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(128, 360)
        Me.Panel3.TabIndex = 7
        '
        'chkExImManager
        '
        Me.chkExImManager.AutoSize = True
        Me.chkExImManager.Location = New System.Drawing.Point(91, 340)
        Me.chkExImManager.Name = "chkExImManager"
        Me.chkExImManager.Size = New System.Drawing.Size(15, 14)
        Me.chkExImManager.TabIndex = 140
        Me.chkExImManager.TabStop = False
        Me.chkExImManager.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(0, 340)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(49, 13)
        Me.Label69.TabIndex = 139
        Me.Label69.Text = "Manager"
        '
        'chkExImCompany
        '
        Me.chkExImCompany.AutoSize = True
        Me.chkExImCompany.Location = New System.Drawing.Point(91, 318)
        Me.chkExImCompany.Name = "chkExImCompany"
        Me.chkExImCompany.Size = New System.Drawing.Size(15, 14)
        Me.chkExImCompany.TabIndex = 138
        Me.chkExImCompany.TabStop = False
        Me.chkExImCompany.UseVisualStyleBackColor = True
        '
        'chkExImCountry
        '
        Me.chkExImCountry.AutoSize = True
        Me.chkExImCountry.Location = New System.Drawing.Point(91, 295)
        Me.chkExImCountry.Name = "chkExImCountry"
        Me.chkExImCountry.Size = New System.Drawing.Size(15, 14)
        Me.chkExImCountry.TabIndex = 135
        Me.chkExImCountry.TabStop = False
        Me.chkExImCountry.UseVisualStyleBackColor = True
        '
        'chkExImState
        '
        Me.chkExImState.AutoSize = True
        Me.chkExImState.Location = New System.Drawing.Point(91, 273)
        Me.chkExImState.Name = "chkExImState"
        Me.chkExImState.Size = New System.Drawing.Size(15, 14)
        Me.chkExImState.TabIndex = 132
        Me.chkExImState.TabStop = False
        Me.chkExImState.UseVisualStyleBackColor = True
        '
        'chkExImCity
        '
        Me.chkExImCity.AutoSize = True
        Me.chkExImCity.Location = New System.Drawing.Point(91, 251)
        Me.chkExImCity.Name = "chkExImCity"
        Me.chkExImCity.Size = New System.Drawing.Size(15, 14)
        Me.chkExImCity.TabIndex = 129
        Me.chkExImCity.TabStop = False
        Me.chkExImCity.UseVisualStyleBackColor = True
        '
        'chkExImPostalcode
        '
        Me.chkExImPostalcode.AutoSize = True
        Me.chkExImPostalcode.Location = New System.Drawing.Point(91, 229)
        Me.chkExImPostalcode.Name = "chkExImPostalcode"
        Me.chkExImPostalcode.Size = New System.Drawing.Size(15, 14)
        Me.chkExImPostalcode.TabIndex = 126
        Me.chkExImPostalcode.TabStop = False
        Me.chkExImPostalcode.UseVisualStyleBackColor = True
        '
        'chkExImStreetaddress
        '
        Me.chkExImStreetaddress.AutoSize = True
        Me.chkExImStreetaddress.Location = New System.Drawing.Point(91, 207)
        Me.chkExImStreetaddress.Name = "chkExImStreetaddress"
        Me.chkExImStreetaddress.Size = New System.Drawing.Size(15, 14)
        Me.chkExImStreetaddress.TabIndex = 123
        Me.chkExImStreetaddress.TabStop = False
        Me.chkExImStreetaddress.UseVisualStyleBackColor = True
        '
        'chkExImFax
        '
        Me.chkExImFax.AutoSize = True
        Me.chkExImFax.Location = New System.Drawing.Point(91, 185)
        Me.chkExImFax.Name = "chkExImFax"
        Me.chkExImFax.Size = New System.Drawing.Size(15, 14)
        Me.chkExImFax.TabIndex = 120
        Me.chkExImFax.TabStop = False
        Me.chkExImFax.UseVisualStyleBackColor = True
        '
        'chkExImMobilephone
        '
        Me.chkExImMobilephone.AutoSize = True
        Me.chkExImMobilephone.Location = New System.Drawing.Point(91, 163)
        Me.chkExImMobilephone.Name = "chkExImMobilephone"
        Me.chkExImMobilephone.Size = New System.Drawing.Size(15, 14)
        Me.chkExImMobilephone.TabIndex = 117
        Me.chkExImMobilephone.TabStop = False
        Me.chkExImMobilephone.UseVisualStyleBackColor = True
        '
        'chkExImPhonenumber
        '
        Me.chkExImPhonenumber.AutoSize = True
        Me.chkExImPhonenumber.Location = New System.Drawing.Point(91, 141)
        Me.chkExImPhonenumber.Name = "chkExImPhonenumber"
        Me.chkExImPhonenumber.Size = New System.Drawing.Size(15, 14)
        Me.chkExImPhonenumber.TabIndex = 114
        Me.chkExImPhonenumber.TabStop = False
        Me.chkExImPhonenumber.UseVisualStyleBackColor = True
        '
        'chkExImOffice
        '
        Me.chkExImOffice.AutoSize = True
        Me.chkExImOffice.Location = New System.Drawing.Point(91, 119)
        Me.chkExImOffice.Name = "chkExImOffice"
        Me.chkExImOffice.Size = New System.Drawing.Size(15, 14)
        Me.chkExImOffice.TabIndex = 111
        Me.chkExImOffice.TabStop = False
        Me.chkExImOffice.UseVisualStyleBackColor = True
        '
        'chkExImDepartment
        '
        Me.chkExImDepartment.AutoSize = True
        Me.chkExImDepartment.Location = New System.Drawing.Point(91, 97)
        Me.chkExImDepartment.Name = "chkExImDepartment"
        Me.chkExImDepartment.Size = New System.Drawing.Size(15, 14)
        Me.chkExImDepartment.TabIndex = 108
        Me.chkExImDepartment.TabStop = False
        Me.chkExImDepartment.UseVisualStyleBackColor = True
        '
        'chkExImTitle
        '
        Me.chkExImTitle.AutoSize = True
        Me.chkExImTitle.Location = New System.Drawing.Point(91, 75)
        Me.chkExImTitle.Name = "chkExImTitle"
        Me.chkExImTitle.Size = New System.Drawing.Size(15, 14)
        Me.chkExImTitle.TabIndex = 105
        Me.chkExImTitle.TabStop = False
        Me.chkExImTitle.UseVisualStyleBackColor = True
        '
        'chkExImDisplayname
        '
        Me.chkExImDisplayname.AutoSize = True
        Me.chkExImDisplayname.Location = New System.Drawing.Point(91, 53)
        Me.chkExImDisplayname.Name = "chkExImDisplayname"
        Me.chkExImDisplayname.Size = New System.Drawing.Size(15, 14)
        Me.chkExImDisplayname.TabIndex = 102
        Me.chkExImDisplayname.TabStop = False
        Me.chkExImDisplayname.UseVisualStyleBackColor = True
        '
        'chkExImLastname
        '
        Me.chkExImLastname.AutoSize = True
        Me.chkExImLastname.Location = New System.Drawing.Point(91, 31)
        Me.chkExImLastname.Name = "chkExImLastname"
        Me.chkExImLastname.Size = New System.Drawing.Size(15, 14)
        Me.chkExImLastname.TabIndex = 99
        Me.chkExImLastname.TabStop = False
        Me.chkExImLastname.UseVisualStyleBackColor = True
        '
        'chkExImFirstname
        '
        Me.chkExImFirstname.AutoSize = True
        Me.chkExImFirstname.Location = New System.Drawing.Point(91, 9)
        Me.chkExImFirstname.Name = "chkExImFirstname"
        Me.chkExImFirstname.Size = New System.Drawing.Size(15, 14)
        Me.chkExImFirstname.TabIndex = 96
        Me.chkExImFirstname.TabStop = False
        Me.chkExImFirstname.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(0, 318)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(51, 13)
        Me.Label54.TabIndex = 136
        Me.Label54.Text = "Company"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(0, 295)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(88, 13)
        Me.Label55.TabIndex = 133
        Me.Label55.Text = "CountryOrRegion"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(0, 273)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(85, 13)
        Me.Label56.TabIndex = 130
        Me.Label56.Text = "StateOrProvince"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(0, 251)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(24, 13)
        Me.Label57.TabIndex = 127
        Me.Label57.Text = "City"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(0, 229)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(61, 13)
        Me.Label58.TabIndex = 124
        Me.Label58.Text = "PostalCode"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(0, 207)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(73, 13)
        Me.Label59.TabIndex = 121
        Me.Label59.Text = "StreetAddress"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(0, 185)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(24, 13)
        Me.Label60.TabIndex = 118
        Me.Label60.Text = "Fax"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(0, 163)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(69, 13)
        Me.Label61.TabIndex = 115
        Me.Label61.Text = "MobilePhone"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(0, 141)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(75, 13)
        Me.Label62.TabIndex = 112
        Me.Label62.Text = "PhoneNumber"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(0, 119)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(35, 13)
        Me.Label63.TabIndex = 109
        Me.Label63.Text = "Office"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(0, 97)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(62, 13)
        Me.Label64.TabIndex = 106
        Me.Label64.Text = "Department"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(0, 75)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(27, 13)
        Me.Label65.TabIndex = 103
        Me.Label65.Text = "Title"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(0, 53)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(69, 13)
        Me.Label66.TabIndex = 100
        Me.Label66.Text = "DisplayName"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(0, 31)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(55, 13)
        Me.Label67.TabIndex = 97
        Me.Label67.Text = "LastName"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(0, 9)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(54, 13)
        Me.Label68.TabIndex = 94
        Me.Label68.Text = "FirstName"
        '
        'btnExImUpdateUsers
        '
        Me.btnExImUpdateUsers.Location = New System.Drawing.Point(137, 217)
        Me.btnExImUpdateUsers.Name = "btnExImUpdateUsers"
        Me.btnExImUpdateUsers.Size = New System.Drawing.Size(185, 23)
        Me.btnExImUpdateUsers.TabIndex = 16
        Me.btnExImUpdateUsers.Text = "Update Users from CSV"
        Me.btnExImUpdateUsers.UseVisualStyleBackColor = True
        '
        'btnExImExportUsers
        '
        Me.btnExImExportUsers.Location = New System.Drawing.Point(137, 188)
        Me.btnExImExportUsers.Name = "btnExImExportUsers"
        Me.btnExImExportUsers.Size = New System.Drawing.Size(185, 23)
        Me.btnExImExportUsers.TabIndex = 14
        Me.btnExImExportUsers.Text = "Export Users to CSV"
        Me.btnExImExportUsers.UseVisualStyleBackColor = True
        '
        'Permissions
        '
        Me.Permissions.Controls.Add(Me.TabControl5)
        Me.Permissions.Location = New System.Drawing.Point(4, 25)
        Me.Permissions.Name = "Permissions"
        Me.Permissions.Padding = New System.Windows.Forms.Padding(3)
        Me.Permissions.Size = New System.Drawing.Size(585, 453)
        Me.Permissions.TabIndex = 4
        Me.Permissions.Text = "Manage Mailbox"
        Me.Permissions.UseVisualStyleBackColor = True
        '
        'TabControl5
        '
        Me.TabControl5.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl5.Controls.Add(Me.MailboxPermissions)
        Me.TabControl5.Controls.Add(Me.MailboxFolderPermissions)
        Me.TabControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl5.Location = New System.Drawing.Point(3, 3)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.SelectedIndex = 0
        Me.TabControl5.Size = New System.Drawing.Size(579, 447)
        Me.TabControl5.TabIndex = 0
        '
        'MailboxPermissions
        '
        Me.MailboxPermissions.Controls.Add(Me.chkPermissionUseGridView)
        Me.MailboxPermissions.Controls.Add(Me.chkPermissionOutlookMapping)
        Me.MailboxPermissions.Controls.Add(Me.btnPermissionApply)
        Me.MailboxPermissions.Controls.Add(Me.GroupBox5)
        Me.MailboxPermissions.Controls.Add(Me.btnPermissionGet)
        Me.MailboxPermissions.Controls.Add(Me.Label7)
        Me.MailboxPermissions.Controls.Add(Me.Label6)
        Me.MailboxPermissions.Controls.Add(Me.rdoPermissionRemove)
        Me.MailboxPermissions.Controls.Add(Me.rdoPermissionGrant)
        Me.MailboxPermissions.Controls.Add(Me.chkPermissionSendOnBehalf)
        Me.MailboxPermissions.Controls.Add(Me.chkPermissionSendAs)
        Me.MailboxPermissions.Controls.Add(Me.chkPermissionFullMailbox)
        Me.MailboxPermissions.Controls.Add(Me.btnPermissionClearTrustee)
        Me.MailboxPermissions.Controls.Add(Me.btnPermissionClearIdentity)
        Me.MailboxPermissions.Controls.Add(Me.btnPermissionAddTrustee)
        Me.MailboxPermissions.Controls.Add(Me.btnPermissionAddIdentity)
        Me.MailboxPermissions.Controls.Add(Me.lstPermissonTrustee)
        Me.MailboxPermissions.Controls.Add(Me.lstPermissonIdentity)
        Me.MailboxPermissions.Location = New System.Drawing.Point(4, 25)
        Me.MailboxPermissions.Name = "MailboxPermissions"
        Me.MailboxPermissions.Padding = New System.Windows.Forms.Padding(3)
        Me.MailboxPermissions.Size = New System.Drawing.Size(571, 418)
        Me.MailboxPermissions.TabIndex = 0
        Me.MailboxPermissions.Text = "Mailbox Permissions"
        Me.MailboxPermissions.UseVisualStyleBackColor = True
        '
        'chkPermissionUseGridView
        '
        Me.chkPermissionUseGridView.AutoSize = True
        Me.chkPermissionUseGridView.Location = New System.Drawing.Point(192, 215)
        Me.chkPermissionUseGridView.Name = "chkPermissionUseGridView"
        Me.chkPermissionUseGridView.Size = New System.Drawing.Size(110, 17)
        Me.chkPermissionUseGridView.TabIndex = 32
        Me.chkPermissionUseGridView.Text = "Use Out-GridView"
        Me.chkPermissionUseGridView.UseVisualStyleBackColor = True
        '
        'chkPermissionOutlookMapping
        '
        Me.chkPermissionOutlookMapping.AutoSize = True
        Me.chkPermissionOutlookMapping.Location = New System.Drawing.Point(130, 188)
        Me.chkPermissionOutlookMapping.Name = "chkPermissionOutlookMapping"
        Me.chkPermissionOutlookMapping.Size = New System.Drawing.Size(107, 17)
        Me.chkPermissionOutlookMapping.TabIndex = 28
        Me.chkPermissionOutlookMapping.Text = "Outlook Mapping"
        Me.chkPermissionOutlookMapping.UseVisualStyleBackColor = True
        '
        'btnPermissionApply
        '
        Me.btnPermissionApply.Location = New System.Drawing.Point(390, 211)
        Me.btnPermissionApply.Name = "btnPermissionApply"
        Me.btnPermissionApply.Size = New System.Drawing.Size(181, 23)
        Me.btnPermissionApply.TabIndex = 34
        Me.btnPermissionApply.Text = "Apply Permissions"
        Me.btnPermissionApply.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.txtPermissionOutput)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 243)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox5.Size = New System.Drawing.Size(568, 175)
        Me.GroupBox5.TabIndex = 33
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Result"
        '
        'txtPermissionOutput
        '
        Me.txtPermissionOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPermissionOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermissionOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPermissionOutput.Location = New System.Drawing.Point(8, 21)
        Me.txtPermissionOutput.MaxLength = 0
        Me.txtPermissionOutput.Multiline = True
        Me.txtPermissionOutput.Name = "txtPermissionOutput"
        Me.txtPermissionOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPermissionOutput.Size = New System.Drawing.Size(552, 146)
        Me.txtPermissionOutput.TabIndex = 0
        Me.txtPermissionOutput.WordWrap = False
        '
        'btnPermissionGet
        '
        Me.btnPermissionGet.Location = New System.Drawing.Point(6, 211)
        Me.btnPermissionGet.Name = "btnPermissionGet"
        Me.btnPermissionGet.Size = New System.Drawing.Size(180, 23)
        Me.btnPermissionGet.TabIndex = 31
        Me.btnPermissionGet.Text = "Get Current User Permissions"
        Me.btnPermissionGet.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(298, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Identity of Trustee(s):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Identity of User(s):"
        '
        'rdoPermissionRemove
        '
        Me.rdoPermissionRemove.AutoSize = True
        Me.rdoPermissionRemove.Location = New System.Drawing.Point(130, 165)
        Me.rdoPermissionRemove.Name = "rdoPermissionRemove"
        Me.rdoPermissionRemove.Size = New System.Drawing.Size(118, 17)
        Me.rdoPermissionRemove.TabIndex = 26
        Me.rdoPermissionRemove.TabStop = True
        Me.rdoPermissionRemove.Text = "Remove Permission"
        Me.rdoPermissionRemove.UseVisualStyleBackColor = True
        '
        'rdoPermissionGrant
        '
        Me.rdoPermissionGrant.AutoSize = True
        Me.rdoPermissionGrant.Checked = True
        Me.rdoPermissionGrant.Location = New System.Drawing.Point(6, 165)
        Me.rdoPermissionGrant.Name = "rdoPermissionGrant"
        Me.rdoPermissionGrant.Size = New System.Drawing.Size(104, 17)
        Me.rdoPermissionGrant.TabIndex = 25
        Me.rdoPermissionGrant.TabStop = True
        Me.rdoPermissionGrant.Text = "Grant Permission"
        Me.rdoPermissionGrant.UseVisualStyleBackColor = True
        '
        'chkPermissionSendOnBehalf
        '
        Me.chkPermissionSendOnBehalf.AutoSize = True
        Me.chkPermissionSendOnBehalf.Location = New System.Drawing.Point(324, 188)
        Me.chkPermissionSendOnBehalf.Name = "chkPermissionSendOnBehalf"
        Me.chkPermissionSendOnBehalf.Size = New System.Drawing.Size(101, 17)
        Me.chkPermissionSendOnBehalf.TabIndex = 30
        Me.chkPermissionSendOnBehalf.Text = "Send On Behalf"
        Me.chkPermissionSendOnBehalf.UseVisualStyleBackColor = True
        '
        'chkPermissionSendAs
        '
        Me.chkPermissionSendAs.AutoSize = True
        Me.chkPermissionSendAs.Location = New System.Drawing.Point(243, 188)
        Me.chkPermissionSendAs.Name = "chkPermissionSendAs"
        Me.chkPermissionSendAs.Size = New System.Drawing.Size(66, 17)
        Me.chkPermissionSendAs.TabIndex = 29
        Me.chkPermissionSendAs.Text = "Send As"
        Me.chkPermissionSendAs.UseVisualStyleBackColor = True
        '
        'chkPermissionFullMailbox
        '
        Me.chkPermissionFullMailbox.AutoSize = True
        Me.chkPermissionFullMailbox.Location = New System.Drawing.Point(6, 188)
        Me.chkPermissionFullMailbox.Name = "chkPermissionFullMailbox"
        Me.chkPermissionFullMailbox.Size = New System.Drawing.Size(114, 17)
        Me.chkPermissionFullMailbox.TabIndex = 27
        Me.chkPermissionFullMailbox.Text = "Full Mailbox Rights"
        Me.chkPermissionFullMailbox.UseVisualStyleBackColor = True
        '
        'btnPermissionClearTrustee
        '
        Me.btnPermissionClearTrustee.Location = New System.Drawing.Point(444, 133)
        Me.btnPermissionClearTrustee.Name = "btnPermissionClearTrustee"
        Me.btnPermissionClearTrustee.Size = New System.Drawing.Size(127, 23)
        Me.btnPermissionClearTrustee.TabIndex = 24
        Me.btnPermissionClearTrustee.Text = "Clear"
        Me.btnPermissionClearTrustee.UseVisualStyleBackColor = True
        '
        'btnPermissionClearIdentity
        '
        Me.btnPermissionClearIdentity.Location = New System.Drawing.Point(149, 133)
        Me.btnPermissionClearIdentity.Name = "btnPermissionClearIdentity"
        Me.btnPermissionClearIdentity.Size = New System.Drawing.Size(127, 23)
        Me.btnPermissionClearIdentity.TabIndex = 22
        Me.btnPermissionClearIdentity.Text = "Clear"
        Me.btnPermissionClearIdentity.UseVisualStyleBackColor = True
        '
        'btnPermissionAddTrustee
        '
        Me.btnPermissionAddTrustee.Location = New System.Drawing.Point(301, 133)
        Me.btnPermissionAddTrustee.Name = "btnPermissionAddTrustee"
        Me.btnPermissionAddTrustee.Size = New System.Drawing.Size(137, 23)
        Me.btnPermissionAddTrustee.TabIndex = 23
        Me.btnPermissionAddTrustee.Text = "Add Selected User(s)"
        Me.btnPermissionAddTrustee.UseVisualStyleBackColor = True
        '
        'btnPermissionAddIdentity
        '
        Me.btnPermissionAddIdentity.Location = New System.Drawing.Point(6, 133)
        Me.btnPermissionAddIdentity.Name = "btnPermissionAddIdentity"
        Me.btnPermissionAddIdentity.Size = New System.Drawing.Size(137, 23)
        Me.btnPermissionAddIdentity.TabIndex = 21
        Me.btnPermissionAddIdentity.Text = "Add Selected User(s)"
        Me.btnPermissionAddIdentity.UseVisualStyleBackColor = True
        '
        'lstPermissonTrustee
        '
        Me.lstPermissonTrustee.FormattingEnabled = True
        Me.lstPermissonTrustee.HorizontalScrollbar = True
        Me.lstPermissonTrustee.Location = New System.Drawing.Point(301, 19)
        Me.lstPermissonTrustee.Name = "lstPermissonTrustee"
        Me.lstPermissonTrustee.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstPermissonTrustee.Size = New System.Drawing.Size(270, 108)
        Me.lstPermissonTrustee.TabIndex = 20
        '
        'lstPermissonIdentity
        '
        Me.lstPermissonIdentity.FormattingEnabled = True
        Me.lstPermissonIdentity.HorizontalScrollbar = True
        Me.lstPermissonIdentity.Location = New System.Drawing.Point(6, 19)
        Me.lstPermissonIdentity.Name = "lstPermissonIdentity"
        Me.lstPermissonIdentity.Size = New System.Drawing.Size(270, 108)
        Me.lstPermissonIdentity.TabIndex = 19
        '
        'MailboxFolderPermissions
        '
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersAddToIdentityTrustees)
        Me.MailboxFolderPermissions.Controls.Add(Me.lstFoldersUsersFolder)
        Me.MailboxFolderPermissions.Controls.Add(Me.rdoFoldersChange)
        Me.MailboxFolderPermissions.Controls.Add(Me.cmbFoldersAccessRights)
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersApplyPermissions)
        Me.MailboxFolderPermissions.Controls.Add(Me.rdoFoldersRemove)
        Me.MailboxFolderPermissions.Controls.Add(Me.GroupBox13)
        Me.MailboxFolderPermissions.Controls.Add(Me.rdoFoldersGrant)
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersGetFolderPermission)
        Me.MailboxFolderPermissions.Controls.Add(Me.Label50)
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersClearTrustee)
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersAddTrustee)
        Me.MailboxFolderPermissions.Controls.Add(Me.lstFoldersTrustee)
        Me.MailboxFolderPermissions.Controls.Add(Me.lstFoldersUser)
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersGetFoldersUser)
        Me.MailboxFolderPermissions.Controls.Add(Me.btnFoldersAddIdentity)
        Me.MailboxFolderPermissions.Controls.Add(Me.txtFoldersIdentity)
        Me.MailboxFolderPermissions.Controls.Add(Me.Label48)
        Me.MailboxFolderPermissions.Location = New System.Drawing.Point(4, 25)
        Me.MailboxFolderPermissions.Name = "MailboxFolderPermissions"
        Me.MailboxFolderPermissions.Padding = New System.Windows.Forms.Padding(3)
        Me.MailboxFolderPermissions.Size = New System.Drawing.Size(571, 418)
        Me.MailboxFolderPermissions.TabIndex = 1
        Me.MailboxFolderPermissions.Text = "Mailbox Folder Permissions"
        Me.MailboxFolderPermissions.UseVisualStyleBackColor = True
        '
        'btnFoldersAddToIdentityTrustees
        '
        Me.btnFoldersAddToIdentityTrustees.Location = New System.Drawing.Point(300, 234)
        Me.btnFoldersAddToIdentityTrustees.Name = "btnFoldersAddToIdentityTrustees"
        Me.btnFoldersAddToIdentityTrustees.Size = New System.Drawing.Size(271, 23)
        Me.btnFoldersAddToIdentityTrustees.TabIndex = 12
        Me.btnFoldersAddToIdentityTrustees.Text = "Add Selected User to Identity of Trustee(s)"
        Me.btnFoldersAddToIdentityTrustees.UseVisualStyleBackColor = True
        '
        'lstFoldersUsersFolder
        '
        Me.lstFoldersUsersFolder.FormattingEnabled = True
        Me.lstFoldersUsersFolder.HorizontalScrollbar = True
        Me.lstFoldersUsersFolder.Location = New System.Drawing.Point(300, 149)
        Me.lstFoldersUsersFolder.Name = "lstFoldersUsersFolder"
        Me.lstFoldersUsersFolder.Size = New System.Drawing.Size(270, 82)
        Me.lstFoldersUsersFolder.TabIndex = 11
        '
        'rdoFoldersChange
        '
        Me.rdoFoldersChange.AutoSize = True
        Me.rdoFoldersChange.Location = New System.Drawing.Point(135, 270)
        Me.rdoFoldersChange.Name = "rdoFoldersChange"
        Me.rdoFoldersChange.Size = New System.Drawing.Size(115, 17)
        Me.rdoFoldersChange.TabIndex = 14
        Me.rdoFoldersChange.TabStop = True
        Me.rdoFoldersChange.Text = "Change Permission"
        Me.rdoFoldersChange.UseVisualStyleBackColor = True
        '
        'cmbFoldersAccessRights
        '
        Me.cmbFoldersAccessRights.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFoldersAccessRights.FormattingEnabled = True
    End Sub

End Class
