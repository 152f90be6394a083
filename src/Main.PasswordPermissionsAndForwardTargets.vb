' Builds and runs the Office 365 PowerShell scripts behind three parts of the main form: resetting
' passwords for a list of users, granting, removing or reading mailbox permissions between
' identities and trustees, and filling in the mail forwarding fields. Each action handler first
' checks the lists and checkboxes, then disables the form's buttons and calls a login routine,
' appends one command per line to the shared strOffice365Script string, calls
' Office365CloseNOVBCRLF, and hands the whole string to RunScript. After the run, shtErrorDetected
' is checked and any nonzero value goes to ErrorMessage before the buttons are enabled again. The
' smaller handlers copy picks from lstBoxUserslist into the lists and text boxes those actions
' read, or enable and disable options so that only workable combinations can be chosen.
Option Explicit On
Imports System.Management.Automation


Partial Public Class Main
    Inherits System.Windows.Forms.Form


    Private Sub btnResetPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPass.Click
        If lstResetIdentity.Items.Count < 1 Then
            MessageBox.Show("No User(s) added in list!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' The password is checked against every user in the list before any script is
                ' built, so one failing user ends the whole click with nothing sent.
                For Each str As String In lstResetIdentity.Items
                    ' When strong-password is checked, only the length and username rules apply;
                    ' the character-category count below runs only when it is unchecked.
                    If chkResetPassStrongPass.Checked = True Then
                        'At least 8 characters long. 
                        'Contains both uppercase and lowercase characters. (A-Z, a-z) 
                        'Has at least one numeric character. (0-9) 
                        'Cannot contain part of the user's account name or display name. 
                        'Contains characters from three of the following four categories: 
                        'English uppercase characters (A..Z) 
                        'English lowercase characters (a..z) 
                        'Base 10 digits (0..9) 
                        'Special Sharacters
                        If txtResetPass.Text.Length < 8 Then
                            MessageBox.Show("Password must require at least 8 characters!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        ElseIf txtResetPass.Text.Length > 16 Then
                            MessageBox.Show("Password lenght is maximum 16 characters!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        ElseIf txtResetPass.Text.ToLower.Contains(str.Substring(0, str.IndexOf("@")).ToLower) Then
                            MessageBox.Show("Password can't contain alias/username '" & str & "'", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If

                    Else
                        ' Counts how many of four character classes appear in the password; at
                        ' least three are required. "Abcdefg1" scores 3 (lower, upper, digit) and
                        ' passes, while "abcdefgh1" scores 2 and is refused.
                        Dim loopcat As Int16 = 0
                        If txtResetPass.Text.Length < 8 Then
                            MessageBox.Show("Password must require at least 8 characters!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        ElseIf txtResetPass.Text.Length > 16 Then
                            MessageBox.Show("Password lenght is maximum 16 characters!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        ElseIf txtResetPass.Text.ToLower.Contains(str.Substring(0, str.IndexOf("@")).ToLower) Then
                            MessageBox.Show("Password can't contain alias/username '" & str & "'", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        ' Each string passed to IndexOfAny is used as a set of characters, and any
                        ' single match adds one category.
                        If txtResetPass.Text.IndexOfAny("abcdefghijklmnopqrstuvwxyz") >= 0 Then
                            loopcat += 1
                        End If
                        If txtResetPass.Text.IndexOfAny("ABCDEFGHIJKLMNOPQRSTUVWXYZ") >= 0 Then
                            loopcat += 1
                        End If
                        If txtResetPass.Text.IndexOfAny("0123456789") >= 0 Then
                            loopcat += 1
                        End If
                        If txtResetPass.Text.IndexOfAny("!@#$%^&*-_+=[]{}|\:‘,.?/`~;") >= 0 Then
                            loopcat += 1
                        End If
                        If loopcat < 3 Then
                            MessageBox.Show("Password does not meet complexity requirements!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show("Username incorrect!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try

            DisableButtonsOnForm()
            lblStatus.Text = "Working!"
            ' Lets the form repaint so the disabled buttons and the "Working!" label show before
            ' the script run blocks the UI thread.
            Application.DoEvents()

            ' Commands are appended to strOffice365Script after this call and before
            ' Office365CloseNOVBCRLF, so this order must be kept.
            Office365Login()

            ' Each user adds three commands, so two users produce six lines: expiry flag,
            ' strong-password flag, then the new password.
            For Each str As String In lstResetIdentity.Items
                If chkResetPassNeverExpires.Checked = True Then
                    strOffice365Script += "Set-MsolUser –UserPrincipalName """ & EscapePowerShellString(str) & """ -PasswordNeverExpires $true" & vbCrLf
                Else
                    strOffice365Script += "Set-MsolUser –UserPrincipalName """ & EscapePowerShellString(str) & """ -PasswordNeverExpires $false" & vbCrLf
                End If
                If chkResetPassStrongPass.Checked = True Then
                    ' The flag is the inverse of the checkbox: checked sends
                    ' StrongPasswordRequired $false, unchecked sends $true, which matches the
                    ' looser validation used above when the box is checked.
                    strOffice365Script += "Set-MsolUser –UserPrincipalName """ & EscapePowerShellString(str) & """ -StrongPasswordRequired $false" & vbCrLf
                Else
                    strOffice365Script += "Set-MsolUser –UserPrincipalName """ & EscapePowerShellString(str) & """ -StrongPasswordRequired $true" & vbCrLf
                End If
                If chkResetPassChangePassLogin.Checked = True Then
                    ' Every user gets the same password from txtResetPass; user and password are
                    ' both passed through EscapePowerShellString before being placed inside double
                    ' quotes.
                    strOffice365Script += "Set-MsolUserPassword -userPrincipalName """ & EscapePowerShellString(str) & """ -NewPassword """ & EscapePowerShellString(txtResetPass.Text) & """ -ForceChangePassword $true" & vbCrLf
                Else
                    strOffice365Script += "Set-MsolUserPassword -userPrincipalName """ & EscapePowerShellString(str) & """ -NewPassword """ & EscapePowerShellString(txtResetPass.Text) & """ -ForceChangePassword $false" & vbCrLf
                End If
            Next

            Office365CloseNOVBCRLF()

            Try
                RunScript(strOffice365Script)
                ' A positive shtErrorDetected after RunScript is passed on as a code to
                ' ErrorMessage; zero means no message.
                If shtErrorDetected > 0 Then
                    ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            lblStatus.Text = "Ready"
            EnableButtonsOnForm()
        End If
    End Sub

    Private Sub chkResetPassDisplayPass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResetPassDisplayPass.CheckedChanged
        If chkResetPassDisplayPass.Checked = True Then
            ' Checked shows the password in clear text; unchecked masks each character with an
            ' asterisk.
            txtResetPass.PasswordChar = ("")
        Else
            txtResetPass.PasswordChar = ("*")
        End If
    End Sub

    Private Sub btnResetClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetClear.Click
        lstResetIdentity.Items.Clear()
    End Sub

    Private Sub btnPermissionAddIdentity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermissionAddIdentity.Click
        For Each str As String In lstBoxUserslist.SelectedItems
            lstPermissonIdentity.Items.Add(str)
            ' The last added identity becomes the selected one, which btnPermissionGet_Click reads
            ' as the single user to query.
            lstPermissonIdentity.SelectedIndex = lstPermissonIdentity.Items.Count - 1
        Next
    End Sub
    Private Sub btnPermissionClearIdentity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermissionClearIdentity.Click
        lstPermissonIdentity.Items.Clear()
    End Sub

    Private Sub btnPermissionAddTrustee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermissionAddTrustee.Click
        For Each str As String In lstBoxUserslist.SelectedItems
            lstPermissonTrustee.Items.Add(str)
        Next
    End Sub
    Private Sub btnPermissionClearTrustee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermissionClearTrustee.Click
        lstPermissonTrustee.Items.Clear()
    End Sub

    Private Sub btnPermissionApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermissionApply.Click
        ' Both lists need at least one entry, since apply works on every identity-trustee pair.
        If lstPermissonIdentity.Items.Count < 1 Or lstPermissonTrustee.Items.Count < 1 Then
            MessageBox.Show("No User(s) or Trustee(s) added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf chkPermissionFullMailbox.Checked = False And chkPermissionSendAs.Checked = False And chkPermissionSendOnBehalf.Checked = False And chkPermissionOutlookMapping.Checked = False Then
            MessageBox.Show("No Permission selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            DisableButtonsOnForm()
            lblStatus.Text = "Working!"
            Application.DoEvents()

            Office365SmallLogin()

            ' Grant and Remove are handled as separate passes over the same nested loops,
            ' producing commands for each identity times each trustee; two identities and three
            ' trustees give six pairs per selected permission.
            If rdoPermissionGrant.Checked = True Then
                For Each strIdentity In lstPermissonIdentity.Items
                    For Each strTrustee In lstPermissonTrustee.Items
                        If chkPermissionFullMailbox.Checked = True Then
                            'Use AutoMapping is purepler method because it requires 1 action from script in stead of 2. The DisableAutoMapping is only used outside.

                            If chkPermissionOutlookMapping.Checked = True Then
                                strOffice365Script += "Add-MailboxPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -User """ & EscapePowerShellString(strTrustee) & """ -AccessRights FullAccess -InheritanceType All -Automapping $true" & vbCrLf
                            Else
                                strOffice365Script += "Add-MailboxPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -User """ & EscapePowerShellString(strTrustee) & """ -AccessRights FullAccess -InheritanceType All -Automapping $false" & vbCrLf
                            End If
                        End If
                        ' Outlook mapping without full mailbox still grants FullAccess with
                        ' automapping on, but without -InheritanceType All.
                        If chkPermissionFullMailbox.Checked = False And chkPermissionOutlookMapping.Checked = True Then
                            strOffice365Script += "Add-MailboxPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -User """ & EscapePowerShellString(strTrustee) & """ -AccessRights FullAccess -Automapping $true" & vbCrLf
                        End If

                        If chkPermissionSendAs.Checked = True Then
                            strOffice365Script += "Add-RecipientPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -Trustee """ & EscapePowerShellString(strTrustee) & """ -AccessRights SendAs -Confirm:$false" & vbCrLf
                        End If
                        If chkPermissionSendOnBehalf.Checked = True Then
                            strOffice365Script += "Set-Mailbox -Identity """ & EscapePowerShellString(strIdentity) & """ -GrantSendOnBehalfTo """ & EscapePowerShellString(strTrustee) & """" & vbCrLf
                        End If
                    Next
                Next
            End If

            If rdoPermissionRemove.Checked = True Then
                For Each strIdentity In lstPermissonIdentity.Items
                    For Each strTrustee In lstPermissonTrustee.Items
                        If chkPermissionFullMailbox.Checked = True Then
                            strOffice365Script += "Remove-MailboxPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -User """ & EscapePowerShellString(strTrustee) & """ -AccessRights FullAccess -Confirm:$false" & vbCrLf
                        End If
                        ' In remove mode, mapping alone re-adds FullAccess with automapping $false
                        ' instead of removing the permission.
                        If chkPermissionFullMailbox.Checked = False And chkPermissionOutlookMapping.Checked = True Then
                            strOffice365Script += "Add-MailboxPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -User """ & EscapePowerShellString(strTrustee) & """ -AccessRights FullAccess -Automapping $false" & vbCrLf
                        End If
                        If chkPermissionSendAs.Checked = True Then
                            strOffice365Script += "Remove-RecipientPermission -Identity """ & EscapePowerShellString(strIdentity) & """ -Trustee """ & EscapePowerShellString(strTrustee) & """ -AccessRights SendAs -Confirm:$false" & vbCrLf
                        End If
                        If chkPermissionSendOnBehalf.Checked = True Then
                            ' Clears GrantSendOnBehalfTo completely regardless of trustee, and
                            ' this line is written once for every trustee in the inner loop; the
                            ' CheckedChanged handler warns about this.
                            strOffice365Script += "Set-Mailbox -Identity """ & EscapePowerShellString(strIdentity) & """ -GrantSendOnBehalfTo $NULL" & vbCrLf
                        End If
                    Next
                Next
            End If
            Office365CloseNOVBCRLF()

            Try
                RunScript(strOffice365Script)
                If shtErrorDetected > 0 Then
                    ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            lblStatus.Text = "Ready"
            EnableButtonsOnForm()
        End If
    End Sub

    ''' <summary>
    ''' Shared by four controls, so the mapping checkbox state is recomputed whenever the mode, full
    ''' mailbox or send-on-behalf option changes.
    ''' </summary>
    Private Sub chkPermissionSendOnBehalf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPermissionSendOnBehalf.CheckedChanged, rdoPermissionRemove.CheckedChanged, rdoPermissionGrant.CheckedChanged, chkPermissionFullMailbox.CheckedChanged
        If rdoPermissionRemove.Checked = True Then
            ' Remove with full mailbox already drops FullAccess, so the mapping option is cleared
            ' and locked; without full mailbox it stays available.
            If chkPermissionFullMailbox.Checked = True Then
                chkPermissionOutlookMapping.Checked = False
                chkPermissionOutlookMapping.Enabled = False
            Else
                chkPermissionOutlookMapping.Enabled = True
            End If
        End If
        If rdoPermissionGrant.Checked = True Then
            chkPermissionOutlookMapping.Enabled = True
        End If
        If rdoPermissionRemove.Checked = True And chkPermissionSendOnBehalf.Checked = True Then
            MessageBox.Show("Trustee(s) are ignored by removal of Send On Behalf. So all current Trustee(s) will be removed at once!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnPermissionGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermissionGet.Click
        If lstPermissonIdentity.Items.Count < 1 Then
            MessageBox.Show("No User selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf chkPermissionFullMailbox.Checked = False And chkPermissionSendAs.Checked = False And chkPermissionSendOnBehalf.Checked = False And chkPermissionOutlookMapping.Checked = False Then
            MessageBox.Show("No Permission selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Reading permissions has no query for mapping, so this box being checked stops the
            ' request.
            If chkPermissionOutlookMapping.Checked = True Then
                MessageBox.Show("There is currently no status possible on Outlook Mapping!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Counts the chosen permissions so only one is queried at a time; full mailbox
                ' plus send-as gives 2 and is refused.
                Dim getMultiPermission As Short = 0
                If chkPermissionFullMailbox.Checked = True Then getMultiPermission += 1
                If chkPermissionSendAs.Checked = True Then getMultiPermission += 1
                If chkPermissionSendOnBehalf.Checked = True Then getMultiPermission += 1
                If getMultiPermission > 1 Then
                    MessageBox.Show("With Get-Current-User-Permission information you can only select 1 permission!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    txtPermissionOutput.Text = ""
                    DisableButtonsOnForm()
                    lblStatus.Text = "Working!"
                    Application.DoEvents()

                    Office365SmallLogin()

                    ' Only the selected identity is queried, not every item in the list.
                    Dim getUser As String = lstPermissonIdentity.SelectedItem
                    If chkPermissionFullMailbox.Checked = True Then
                        If chkPermissionUseGridView.Checked = True Then
                            ' The filter drops inherited entries and the NT AUTHORITY\SELF entry,
                            ' leaving only explicitly granted rights.
                            strOffice365Script &= "Get-MailboxPermission -Identity """ & EscapePowerShellString(getUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.User -like ""NT AUTHORITY\SELF"") } |Select Identity, user, AccessRights | Out-Gridview" & vbCrLf
                        Else
                            ' Without the grid view, an echo header is written before the query so
                            ' the text output shows which permission follows.
                            strOffice365Script += "echo ""Full Mailbox Rights:""" & vbCrLf
                            strOffice365Script &= "Get-MailboxPermission -Identity """ & EscapePowerShellString(getUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.User -like ""NT AUTHORITY\SELF"") } |Select Identity, user, AccessRights" & vbCrLf
                        End If
                    End If
                    If chkPermissionSendAs.Checked = True Then
                        If chkPermissionUseGridView.Checked = True Then
                            strOffice365Script &= "Get-RecipientPermission """ & EscapePowerShellString(getUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.Trustee -like ""NT AUTHORITY\SELF"") } | Select Trustee, AccessControlType, AccessRights | Out-Gridview" & vbCrLf
                        Else
                            strOffice365Script += "echo ""Send As Permissions:""" & vbCrLf
                            strOffice365Script &= "Get-RecipientPermission """ & EscapePowerShellString(getUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.Trustee -like ""NT AUTHORITY\SELF"") } | Select Trustee, AccessControlType, AccessRights" & vbCrLf
                        End If
                    End If
                    If chkPermissionSendOnBehalf.Checked = True Then
                        If chkPermissionUseGridView.Checked = True Then
                            strOffice365Script &= "Get-Mailbox  -Identity """ & EscapePowerShellString(getUser) & """ | Select GrantSendOnBehalfTo | Out-Gridview" & vbCrLf
                        Else
                            strOffice365Script += "echo ""Send On Behalf Permissions:""" & vbCrLf
                            strOffice365Script &= "Get-Mailbox  -Identity """ & EscapePowerShellString(getUser) & """ | Select GrantSendOnBehalfTo" & vbCrLf
                        End If
                    End If
                    Office365CloseNOVBCRLF()

                    Try
                        ' With grid view the results open in an Out-GridView window, so
                        ' RunScript's return value is not shown; otherwise it fills
                        ' txtPermissionOutput.
                        If chkPermissionUseGridView.Checked = True Then
                            RunScript(strOffice365Script)
                        Else
                            txtPermissionOutput.Text = RunScript(strOffice365Script)
                        End If
                        If shtErrorDetected > 0 Then
                            ErrorMessage(shtErrorDetected)
                        End If
                    Catch ex As Exception
                        MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    lblStatus.Text = "Ready"
                    EnableButtonsOnForm()
                End If
            End If
        End If
    End Sub

    Private Sub btnForwardAddIdentity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForwardAddIdentity.Click
        ' Takes only the single selected user as the mailbox whose forwarding is set.
        txtForwardIdentity.Text = lstBoxUserslist.SelectedItem
    End Sub

    Private Sub btnForwardAddSMTPUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForwardAddSMTPUser.Click
        txtForwardSMTP.Text = lstBoxUserslist.SelectedItem
    End Sub

    Private Sub rdoForwardDisable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoForwardEnable.CheckedChanged, rdoForwardDisable.CheckedChanged
        ' Disabling forwarding needs no target address, so the SMTP field and the keep-both option
        ' are turned off; enabling turns them back on.
        If rdoForwardDisable.Checked = True Then
            txtForwardSMTP.Enabled = False
            chkForwardBothForwardMailbox.Enabled = False
        Else
            txtForwardSMTP.Enabled = True
            chkForwardBothForwardMailbox.Enabled = True
        End If

    End Sub

End Class
