' Handlers for the user list, user details, free-form script, tenant-wide settings and
' deleted-mailbox tabs each build a PowerShell command, run it and turn the text output into list
' or text box contents. Each long-running handler follows the same order. It calls
' DisableButtonsOnForm, sets a "Working!" status with DoEvents, and calls Office365Login or
' Office365SmallLogin. It then appends its command to the shared strOffice365Script, calls
' Office365Close, and calls RunScript inside a Try. After RunScript the shared shtErrorDetected
' decides between parsing the output and calling ErrorMessage, and then the status returns to
' "Ready" and the buttons are re-enabled. ToPowerShellLiteral quotes the identities and object ids
' placed into commands; the Run Script tab sends its text unchanged.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns off the action buttons across the tabs, the clear and add buttons included, so no
    ''' second command can start while RunScript blocks and DoEvents still pumps clicks. Every
    ''' handler here that calls it re-enables through EnableButtonsOnForm, directly or, for the
    ''' purge, through the refresh it calls at its end. A new action button needs a line here to be
    ''' locked during runs.
    ''' </summary>
    Private Sub DisableButtonsOnForm()
        btnGetUsers.Enabled = False
        btnClearUserList.Enabled = False
        btnManualInputUsers.Enabled = False

        btnDeleteAdminUsername.Enabled = False
        btnSaveAdminUsername.Enabled = False
        btnSortAdminUsername.Enabled = False

        btnGetUserDetails.Enabled = False
        btnAddUserDetails.Enabled = False

        btnResetPass.Enabled = False
        btnAddUserResetPass.Enabled = False
        btnResetClear.Enabled = False

        btnPermissionApply.Enabled = False
        btnPermissionGet.Enabled = False
        btnPermissionAddIdentity.Enabled = False
        btnPermissionAddTrustee.Enabled = False
        btnPermissionClearIdentity.Enabled = False
        btnPermissionClearTrustee.Enabled = False

        btnFordwardApply.Enabled = False
        btnForwardAddIdentity.Enabled = False
        btnForwardAddSMTPUser.Enabled = False

        btnGetAllFordwards.Enabled = False

        btnGlobalPasswordExpireDisable.Enabled = False
        btnGlobalPasswordExpireEnable.Enabled = False
        btnGlobalDisableForwarding.Enabled = False
        btnGlobalEnableForwarding.Enabled = False

        btnChangeUserAddUser.Enabled = False
        btnChangeLoginApply.Enabled = False
        btnChangeLoginClearUser.Enabled = False
        btnChangeLoginGetDomains.Enabled = False

        btnUpdateUserAddUser.Enabled = False
        btnUpdateUserGetUserDetails.Enabled = False
        btnUpdateUserApplyUpdate.Enabled = False
        btnUpdateUserClearIdentity.Enabled = False

        btnSharedStep1CreateShared.Enabled = False
        btnSharedStep1CreateDistriGroup.Enabled = False

        btnSharedStep2GetSharedMailboxes.Enabled = False
        btnSharedStep2ClearSharedMailboxes.Enabled = False
        btnSharedStep2GetDistribitionGroups.Enabled = False
        btnSharedStep2ClearDistributionGroups.Enabled = False
        btnSharedStep2ApplyPermissions.Enabled = False
        btnSharedStep2GetPermissions.Enabled = False

        btnSharedStep3GetDistribitionGroups.Enabled = False
        btnSharedStep3GetDistribitionMembers.Enabled = False
        btnSharedStep3AddUsers.Enabled = False
        btnSharedStep3RemoveUser.Enabled = False
        btnSharedStep3MoveMembersUserPermissions.Enabled = False

        btnSharedStep4GetSharedMailboxes.Enabled = False
        btnSharedStep4ClearSharedMailboxes.Enabled = False
        btnSharedStep4GetPermissions.Enabled = False
        btnSharedStep4PermissionClearTrustee.Enabled = False
        btnSharedStep4ApplyPermissions.Enabled = False
        btnSharedStep4PermissionAddTrustee.Enabled = False

        btnMoreActionsGetMailboxes.Enabled = False
        btnMoreActionsPurgeMailboxes.Enabled = False

        btnApplyRunScript.Enabled = False
        btnClearRunScript.Enabled = False

        btnSecEmailAddAlias.Enabled = False
        btnSecEmailAddSelectedUser.Enabled = False
        btnSecEmailGetEmailaddresses.Enabled = False
        btnSecemailRemoveAlias.Enabled = False
        btnSecEmailSetPrimary.Enabled = False
        SecEmailGetDomains.Enabled = False

        btnFoldersAddIdentity.Enabled = False
        btnFoldersGetFoldersUser.Enabled = False
        btnFoldersGetFolderPermission.Enabled = False
        btnFoldersAddTrustee.Enabled = False
        btnFoldersClearTrustee.Enabled = False
        btnFoldersApplyPermissions.Enabled = False
        btnFoldersAddToIdentityTrustees.Enabled = False

        btnReportViewAlias.Enabled = False
        btnReportSaveAlias.Enabled = False
        btnReportViewMailboxSizes.Enabled = False
        btnReportSaveMailboxSizes.Enabled = False
        btnApplyMessageTracking.Enabled = False
        btnReportMessageTrackAdd.Enabled = False

        btnExImSelectDeselect.Enabled = False
        btnExImExportUsers.Enabled = False
        btnExImUpdateUsers.Enabled = False

        btnExImExportContacts.Enabled = False
        btnExImUpdateContacts.Enabled = False
        btnExImOpenCVSInExcel.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills lstBoxUserslist with principal names, lower-cased and trimmed. With chkUnlicensedUsers
    ''' checked it uses Office365Login and asks Get-MsolUser for accounts whose isLicensed is False.
    ''' Otherwise it uses Office365SmallLogin and lists user mailboxes with Get-mailbox.
    ''' </summary>
    Private Sub btnGetUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetUsers.Click
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        ' DoEvents lets the disabled buttons and the status text repaint before the blocking
        ' script run starts.
        System.Windows.Forms.Application.DoEvents()
        If chkUnlicensedUsers.Checked = True Then
            Office365Login()
        Else
            Office365SmallLogin()
        End If

        ' The command is appended after the login call and before Office365Close, so it sits
        ' between whatever those two calls contribute to strOffice365Script.
        If chkUnlicensedUsers.Checked = True Then
            ' FT UserPrincipalName formats the output as a table: a header line, a dashed rule,
            ' then one address per line, which the "@" filter below relies on.
            strOffice365Script = strOffice365Script & "Get-MsolUser | Where-Object {$_.isLicensed -like ""False""} " & _
                                     " | FT UserPrincipalName"
        Else
            strOffice365Script = strOffice365Script & "Get-mailbox -RecipientType UserMailbox |FT UserPrincipalName"
        End If
        Office365Close()

        Dim strOffice365Result As String = ""

        Try
            lstBoxUserslist.Items.Clear()
            strOffice365Result = RunScript(strOffice365Script)
            ' RunScript reports failure through the shared shtErrorDetected field rather than by
            ' throwing; zero means success, and any positive value is handed to ErrorMessage.
            If shtErrorDetected < 1 Then

                'write result to listbox
                Dim objOutput As New TextBox
                Dim lstBoxOutput As New ListBox

                objOutput.Text = strOffice365Result
                lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                For Each strItem As Object In lstBoxOutput.Items
                    ' Only lines containing "@" are kept, which drops the header, the dashed rule
                    ' and blank lines.
                    If strItem.ToString.Contains("@") Then
                        lstBoxUserslist.Items.Add(strItem.ToString.ToLower.Trim)
                    End If
                Next

                objOutput.Text = ""
                lstBoxOutput.Items.Clear()
                ' The TextBox and ListBox are scratch buffers for the split; they are never placed
                ' on the form and are disposed here.
                objOutput.Dispose()
                lstBoxOutput.Dispose()

            Else
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            ' Exceptions thrown inside the Try end up here; the status reset and re-enable below
            ' still run because they sit after the Try.
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    Private Sub btnClearUserList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearUserList.Click
        lstBoxUserslist.Items.Clear()
    End Sub

    Private Sub btnManualInputUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualInputUsers.Click
        ' InputBox returns an empty string when cancelled, which the check below treats the same
        ' as no input.
        Dim strUserIdentity As String = InputBox("User identity:" & vbCrLf & "(Example: user@company.com)", "Input")
        strUserIdentity = strUserIdentity.ToLower

        If strUserIdentity <> "" Then
            lstBoxUserslist.Items.Add(strUserIdentity)
            lstBoxUserslist.SelectedItems.Clear()
            ' Clearing the selection first and then selecting the last index leaves only the newly
            ' added entry selected, ready for the buttons that read the selection.
            lstBoxUserslist.SelectedIndex = lstBoxUserslist.Items.Count - 1
        End If
    End Sub


#Region "User"

    ''' <summary>
    ''' Shows the full Get-MsolUser property list for the identity in txtUserDetailsIdentity. With
    ''' an empty box the handler does nothing, not even disabling buttons.
    ''' </summary>
    Private Sub btnGetUserDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetUserDetails.Click
        If txtUserDetailsIdentity.Text <> "" Then
            DisableButtonsOnForm()
            lblStatus.Text = "Working!"
            System.Windows.Forms.Application.DoEvents()
            Office365Login()
            ' The identity goes through ToPowerShellLiteral so a quote in it stays part of the
            ' value. The dash before UserPrincipalName is an en dash, which PowerShell accepts as
            ' a parameter prefix.
            strOffice365Script = strOffice365Script & "get-MsolUser –UserPrincipalName " & ToPowerShellLiteral(txtUserDetailsIdentity.Text) & " | fl"
            Office365Close()

            Dim strOffice365Result As String = ""

            Try
                txtUserDetailsResult.Text = ""
                strOffice365Result = RunScript(strOffice365Script)
                If shtErrorDetected < 1 Then

                    'write result to listbox
                    Dim objOutput As New TextBox
                    Dim lstBoxOutput As New ListBox

                    objOutput.Text = strOffice365Result
                    lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                    ' The split lines go through FilterListboxFunctie with a fixed second
                    ' argument, and its returned string becomes the result text.
                    txtUserDetailsResult.Text = FilterListboxFunctie(lstBoxOutput, "komnooitvoor")
                    objOutput.Text = ""
                    lstBoxOutput.Items.Clear()
                    objOutput.Dispose()
                    lstBoxOutput.Dispose()

                Else
                    'Error message
                    ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            lblStatus.Text = "Ready"
            EnableButtonsOnForm()
        End If
    End Sub

    Private Sub btnAddUserDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUserDetails.Click
        ' CStr of a missing selection gives an empty string, so the details button then does
        ' nothing until an identity is chosen or typed.
        txtUserDetailsIdentity.Text = CStr(lstBoxUserslist.SelectedItem)
    End Sub

#End Region

#Region "Run Script"

    ''' <summary>
    ''' Runs whatever is typed in txtScript, appended as-is after the login call, and shows
    ''' RunScript's raw output. Unlike the other tabs there is no parsing and no quoting.
    ''' </summary>
    Private Sub btnApplyRunScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyRunScript.Click
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()
        Office365Login()
        strOffice365Script = strOffice365Script & txtScript.Text
        Office365Close()

        Try
            txtScriptOutput.Clear()
            txtScriptOutput.Text = RunScript(strOffice365Script)
            ' The output text is assigned before this check, so on an error the box still shows
            ' whatever RunScript returned alongside the error message.
            If shtErrorDetected > 0 Then
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    Private Sub btnClearRunScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearRunScript.Click
        txtScript.Text = ""
    End Sub

#End Region

#Region "Global"
    ''' <summary>
    ''' Each Global handler asks for a Yes/No confirmation first. Answering No returns before any
    ''' button is disabled or any login happens, so nothing needs restoring.
    ''' </summary>
    Private Sub btnGlobalPasswordExpireDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalPasswordExpireDisable.Click
        If System.Windows.Forms.MessageBox.Show("Are you sure you want to apply this global setting?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
            Exit Sub
        End If

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()
        Office365Login()
        ' Piping Get-MSOLUser into Set-MsolUser applies the flag to each user the query returns,
        ' not just those in the list on the form.
        strOffice365Script = strOffice365Script & "Get-MSOLUser | Set-MsolUser -PasswordNeverExpires $true"
        Office365Close()

        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblStatus.Text = "Ready"

        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Same flow as the handler above, setting PasswordNeverExpires to $false for each returned
    ''' user.
    ''' </summary>
    Private Sub btnGlobalPasswordExpireEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalPasswordExpireEnable.Click
        If System.Windows.Forms.MessageBox.Show("Are you sure you want to apply this global setting?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
            Exit Sub
        End If

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()
        Office365Login()
        strOffice365Script = strOffice365Script & "Get-MSOLUser | Set-MsolUser -PasswordNeverExpires $false"
        Office365Close()

        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblStatus.Text = "Ready"

        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Changes only the Default remote domain, setting AutoForwardEnabled to $false. RunScript's
    ''' return value is ignored here, and only shtErrorDetected is checked.
    ''' </summary>
    Private Sub btnGlobalDisableForwarding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalDisableForwarding.Click
        If System.Windows.Forms.MessageBox.Show("Are you sure you want to apply this global setting?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
            Exit Sub
        End If

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()
        Office365Login()
        strOffice365Script = strOffice365Script & "Set-RemoteDomain Default -AutoForwardEnabled $false"
        Office365Close()

        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Same flow as the handler above, with AutoForwardEnabled set to $true.
    ''' </summary>
    Private Sub btnGlobalEnableForwarding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalEnableForwarding.Click
        If System.Windows.Forms.MessageBox.Show("Are you sure you want to apply this global setting?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
            Exit Sub
        End If

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()
        Office365Login()
        strOffice365Script = strOffice365Script & "Set-RemoteDomain Default -AutoForwardEnabled $true"
        Office365Close()

        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

#End Region

#Region "More Actions"
    ''' <summary>
    ''' Lists deleted users by principal name into lstMoreActionsDeletedMailboxes. The purge handler
    ''' reads this list's selection and calls this handler again to refresh it.
    ''' </summary>
    Private Sub btnMoreActionsGetMailboxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoreActionsGetMailboxes.Click
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()
        Office365Login()
        strOffice365Script = strOffice365Script & "Get-MsolUser –ReturnDeletedUsers –SearchString """" | select UserPrincipalName"
        Office365Close()

        Dim strOffice365Result As String = ""

        Try
            lstMoreActionsDeletedMailboxes.Items.Clear()
            strOffice365Result = RunScript(strOffice365Script)
            If shtErrorDetected < 1 Then

                'write result to listbox
                Dim objOutput As New TextBox
                Dim lstBoxOutput As New ListBox

                objOutput.Text = strOffice365Result
                lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                For Each strItem As Object In lstBoxOutput.Items
                    If strItem.ToString.Contains("@") Then
                        ' Names are trimmed but not lower-cased here, so the entries the purge
                        ' searches for keep the case the service returned.
                        lstMoreActionsDeletedMailboxes.Items.Add(strItem.ToString.Trim)
                    End If
                Next

                If lstMoreActionsDeletedMailboxes.Items.Count > 0 Then
                    ' Preselecting index 0 means a purge right after loading acts on the first
                    ' entry unless the user changes the selection.
                    lstMoreActionsDeletedMailboxes.SelectedIndex = 0
                End If

                objOutput.Text = ""
                lstBoxOutput.Items.Clear()
                objOutput.Dispose()
                lstBoxOutput.Dispose()

            Else
                'Error message
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' For each selected deleted user it looks up the ObjectId with one script run, then removes
    ''' that object from the recycle bin with a second run. The guard checks that the list has
    ''' entries, not that any are selected; with nothing selected the loop body never runs and only
    ''' the refresh happens.
    ''' </summary>
    Private Sub btnMoreActionsPurgeMailboxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoreActionsPurgeMailboxes.Click
        If (lstMoreActionsDeletedMailboxes.Items.Count < 1) Then
            System.Windows.Forms.MessageBox.Show("No Mailbox(es) to Purge!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If System.Windows.Forms.MessageBox.Show("Purged Mailbox(es) can't be recovered, continue?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
            Exit Sub
        End If

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"

        ' Each pass logs in again and rebuilds the command, so every selected entry costs two
        ' script runs. DoEvents keeps the form responsive between them.
        For Each strObject As String In lstMoreActionsDeletedMailboxes.SelectedItems
            System.Windows.Forms.Application.DoEvents()
            Office365Login()
            strOffice365Script = strOffice365Script & "Get-MsolUser –ReturnDeletedUsers –SearchString " & ToPowerShellLiteral(strObject) & " | select ObjectId"
            Office365Close()

            Dim strTempObjectID As String = ""
            Dim strOffice365Result As String = ""

            Try
                strOffice365Result = RunScript(strOffice365Script)
                If shtErrorDetected < 1 Then

                    'write result to listbox
                    Dim objOutput As New TextBox
                    Dim lstBoxOutput As New ListBox

                    objOutput.Text = strOffice365Result
                    lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                    For Each strItem As Object In lstBoxOutput.Items
                        ' With select ObjectId the output holds a header "ObjectId", a dashed rule
                        ' and one value per matching user. Blanks, the rule and the header are
                        ' skipped, and the last remaining line wins. Example: lines "ObjectId",
                        ' "--------", "abc", "def" leave "def".
                        If Not (strItem.ToString.Trim = "") And _
                            Not (strItem.ToString.Trim.StartsWith("---")) And _
                            Not (strItem.ToString.Trim.ToLower = "objectid") Then

                            strTempObjectID = strItem.ToString.Trim

                        End If
                    Next

                    objOutput.Text = ""
                    lstBoxOutput.Items.Clear()
                    objOutput.Dispose()
                    lstBoxOutput.Dispose()

                Else
                    'Error message
                    ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' An empty ObjectId means the lookup reported an error, threw, or matched nothing, so
            ' the removal step is skipped for this entry.
            If strTempObjectID = "" Then Continue For

            'run remove-msoluser
            System.Windows.Forms.Application.DoEvents()

            Office365Login()
            ' -force suppresses the confirmation prompt, which a non-interactive script run could
            ' not answer.
            strOffice365Script = strOffice365Script & "Remove-MsolUser -RemoveFromRecycleBin –ObjectId " & ToPowerShellLiteral(strTempObjectID) & " -force"
            Office365Close()

            Try
                RunScript(strOffice365Script)
                If shtErrorDetected > 0 Then
                    'Error message
                    ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Next

        ' The Get Mailboxes handler clears and reloads the list and also resets the status and
        ' re-enables the buttons, so this handler never calls EnableButtonsOnForm itself. It runs
        ' after the loop because clearing the list while its SelectedItems are being enumerated
        ' would break the loop.
        Call btnMoreActionsGetMailboxes_Click(sender, e)

    End Sub

#End Region

#Region "User->Reset Password"
    ''' <summary>
    ''' Copies each selected user into lstResetIdentity. Nothing checks for duplicates, so clicking
    ''' twice adds the same user twice.
    ''' </summary>
    Private Sub btnAddUserResetPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUserResetPass.Click
        For Each item In lstBoxUserslist.SelectedItems
            lstResetIdentity.Items.Add(item)
        Next
    End Sub

#End Region

    'Wraps a value as a single-quoted PowerShell literal
    Private Shared Function ToPowerShellLiteral(ByVal strValue As String) As String
        ' Nothing is treated as an empty value, giving the literal ''.
        If strValue Is Nothing Then strValue = ""
        ' PowerShell accepts the straight apostrophe and these typographic single quotes as
        ' single-quote delimiters, so each must be doubled to stay literal. Example: O'Brien
        ' becomes 'O''Brien' once the outer quotes are added below.
        For Each chrQuote As Char In New Char() {"'"c, ChrW(&H2018), ChrW(&H2019), ChrW(&H201A), ChrW(&H201B)}
            strValue = strValue.Replace(chrQuote.ToString, chrQuote.ToString & chrQuote.ToString)
        Next
        Return "'" & strValue & "'"
    End Function

End Class
