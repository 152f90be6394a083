' Manages Office 365 shared mailboxes and mail-enabled security groups from the form: listing
' groups and their members, granting or removing FullAccess and SendAs rights, deleting groups or
' mailboxes, and adding users to groups. Every handler follows the same pattern. It disables the
' buttons, calls Office365SmallLogin, appends one or more cmdlets to the shared strOffice365Script
' field, calls a close helper, runs the text through RunScript, then checks shtErrorDetected. List
' handlers parse the Format-Table text output line by line into list boxes. Action handlers either
' show the raw output or call a list handler again to refresh the view.
Imports System.Net.Mail
Imports System.Management.Automation

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Shared Mailboxes Manager"
#Region "shared Step 2"
    ''' <summary>
    ''' Fills the step 2 group list with the names of mail universal security groups. The list feeds
    ''' the group side of the permission and delete actions below.
    ''' </summary>
    Private Sub btnSharedStep2GetDistribitionGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep2GetDistribitionGroups.Click

        ' Buttons stay disabled until the end of the handler, so the user cannot start a second
        ' script while this one runs.
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        ' Lets the form repaint the "Working!" label before the blocking script call.
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        ' The command is appended between the login and close helpers so it sits inside the script
        ' text they build. Unlike the action handlers, it carries no trailing newline and is
        ' paired with Office365Close rather than the NOVBCRLF variant.
        strOffice365Script = strOffice365Script & "Get-DistributionGroup -RecipientType MailUniversalSecurityGroup |FT Name"
        Office365Close()

        Dim strOffice365Output As String = ""

        Try
            ' The old entries are cleared before running, so a failed run leaves the list empty
            ' rather than stale.
            lstSharedStep2DistributionGroups.Items.Clear()

            strOffice365Output = RunScript(strOffice365Script)

            ' RunScript reports failure through shtErrorDetected instead of throwing, so it must
            ' be read after every run; zero means success here.
            If shtErrorDetected < 1 Then

                ' The TextBox and ListBox are never shown; they only serve as buffers that split
                ' the output into lines.
                Dim objOutput As New TextBox
                Dim lstBoxOutput As New ListBox
                objOutput.Text = strOffice365Output
                ' Output is split on carriage return only, so each piece still begins with the
                ' line feed of the previous line break; the Trim calls below strip it.
                lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                For Each siUserinput In lstBoxOutput.Items
                    ' Drops the blank lines, the dashed underline row and the "Name" column header
                    ' that Format-Table emits. For output "\r\nName\r\n----\r\nSales\r\n", only
                    ' "Sales" is kept.
                    If Not siUserinput.ToString.Trim = "" And _
                    Not siUserinput.ToString.Trim.StartsWith("---") And _
                    Not siUserinput.ToString.Trim.ToLower = "name" Then
                        lstSharedStep2DistributionGroups.Items.Add(siUserinput.ToString.Trim)
                    End If
                Next

                ' Pre-selects the first group because the other handlers act on SelectedItem and
                ' would otherwise pass nothing.
                If lstSharedStep2DistributionGroups.Items.Count > 0 Then lstSharedStep2DistributionGroups.SelectedIndex = 0

                objOutput.Text = ""
                lstBoxOutput.Items.Clear()
                objOutput.Dispose()
                lstBoxOutput.Dispose()
            Else
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub
    ''' <summary>
    ''' Grants or removes FullAccess and/or SendAs for the selected group on the selected shared
    ''' mailbox, after up to three confirmation dialogs.
    ''' </summary>
    Private Sub btnSharedStep2ApplyPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep2ApplyPermissions.Click
        ' Only checks that both lists have entries. The commands use SelectedItem, which the list
        ' handlers set to the first entry.
        If lstSharedStep2SharedMailboxes.Items.Count < 1 Or lstSharedStep2DistributionGroups.Items.Count < 1 Then
            MessageBox.Show("No Shared Mailbox(es) or DistributionGroup(s) in list!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' At least one permission must be ticked; with neither, the script would contain no
        ' command.
        If chkSharedStep2PermissionFullMailbox.Checked = False And chkSharedStep2PermissionSendAs.Checked = False Then
            MessageBox.Show("No Permission selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If rdoSharedStep2PermissionGrant.Checked = True Then
            If MessageBox.Show("Grant selected Permission from selected DistributionGroup:" & vbNewLine & lstSharedStep2DistributionGroups.SelectedItem & vbNewLine & vbNewLine & "on Shared Mailbox:" & vbNewLine & lstSharedStep2SharedMailboxes.SelectedItem, "Continue?", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        If rdoSharedStep2PermissionRemove.Checked = True Then
            If MessageBox.Show("Remove selected Permission from selected DistributionGroup:" & vbNewLine & lstSharedStep2DistributionGroups.SelectedItem & vbNewLine & vbNewLine & "from Shared Mailbox:" & vbNewLine & lstSharedStep2SharedMailboxes.SelectedItem, "Continue?", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        ' Cancelling this last notice aborts the operation, just like the grant/remove
        ' confirmation.
        If MessageBox.Show("If Permissions are Granted or Removed can take up to 60 minutes before active on Office365!", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        txtSharedStep2Output.Text = ""
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        ' When both boxes are ticked, two commands are appended, each ending in a newline, so both
        ' run in the same session. Names go through EscapePowerShellString before being wrapped in
        ' double quotes, so a quote in a name cannot end the argument early.
        If rdoSharedStep2PermissionGrant.Checked = True Then
            If chkSharedStep2PermissionFullMailbox.Checked = True Then strOffice365Script += "Add-MailboxPermission """ & EscapePowerShellString(lstSharedStep2SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(lstSharedStep2DistributionGroups.SelectedItem) & """ -AccessRights FullAccess" & ControlChars.NewLine
            ' SendAs is set with the recipient permission cmdlets, which take -Trustee, while
            ' FullAccess uses the mailbox permission cmdlets with -User. -Confirm:$false stops the
            ' cmdlet from waiting for an interactive answer.
            If chkSharedStep2PermissionSendAs.Checked = True Then strOffice365Script += "Add-RecipientPermission """ & EscapePowerShellString(lstSharedStep2SharedMailboxes.SelectedItem) & """ -Trustee """ & EscapePowerShellString(lstSharedStep2DistributionGroups.SelectedItem) & """ -AccessRights SendAs -Confirm:$false" & ControlChars.NewLine
        End If
        If rdoSharedStep2PermissionRemove.Checked = True Then
            If chkSharedStep2PermissionFullMailbox.Checked = True Then strOffice365Script += "Remove-MailboxPermission """ & EscapePowerShellString(lstSharedStep2SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(lstSharedStep2DistributionGroups.SelectedItem) & """ -AccessRights FullAccess -Confirm:$false" & ControlChars.NewLine
            If chkSharedStep2PermissionSendAs.Checked = True Then strOffice365Script += "Remove-RecipientPermission """ & EscapePowerShellString(lstSharedStep2SharedMailboxes.SelectedItem) & """ -Trustee """ & EscapePowerShellString(lstSharedStep2DistributionGroups.SelectedItem) & """ -AccessRights SendAs -Confirm:$false" & ControlChars.NewLine
        End If
        ' The NOVBCRLF close variant is used because each appended command already ends in a
        ' newline.
        Office365CloseNOVBCRLF()

        Try
            ' The raw cmdlet output is shown as is, without parsing, so the user can read any
            ' warnings.
            txtSharedStep2Output.Text = RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub
    ''' <summary>
    ''' Deletes the selected group without a further prompt in PowerShell, then rebuilds the group
    ''' list.
    ''' </summary>
    Private Sub btnSharedStep2ClearDistributionGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep2ClearDistributionGroups.Click
        ' Checks only that the list has entries; the group deleted is SelectedItem.
        If lstSharedStep2DistributionGroups.Items.Count < 1 Then
            MessageBox.Show("There is no DistributionGroup selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to Remove the DistributionGroup '" & lstSharedStep2DistributionGroups.SelectedItem & "'", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        txtSharedStep2Output.Text = ""
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        strOffice365Script += "remove-distributiongroup """ & EscapePowerShellString(lstSharedStep2DistributionGroups.SelectedItem) & """ -Confirm:$false" & ControlChars.NewLine
        Office365CloseNOVBCRLF()
        Try
            txtSharedStep2Output.Text = RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Calling the list handler refreshes the list and also resets the status label and
        ' re-enables the buttons. That is why this handler does neither itself.
        btnSharedStep2GetDistribitionGroups_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Deletes the selected shared mailbox and then refreshes the mailbox list the same way the
    ''' group delete refreshes its list.
    ''' </summary>
    Private Sub btnSharedStep2ClearSharedMailboxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep2ClearSharedMailboxes.Click
        If lstSharedStep2SharedMailboxes.Items.Count < 1 Then
            MessageBox.Show("There is no Shared Mailbox selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to Remove the Shared Mailbox '" & lstSharedStep2SharedMailboxes.SelectedItem & "'", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        txtSharedStep2Output.Text = ""
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        strOffice365Script += "remove-mailbox """ & EscapePowerShellString(lstSharedStep2SharedMailboxes.SelectedItem) & """ -Confirm:$false" & ControlChars.NewLine
        Office365CloseNOVBCRLF()
        Try
            txtSharedStep2Output.Text = RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The refresh handler is responsible for restoring the status label and buttons after the
        ' delete.
        btnSharedStep2GetSharedMailboxes_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Shows the explicit permissions on the selected shared mailbox, either in the output box or
    ''' in a PowerShell grid window.
    ''' </summary>
    Private Sub btnSharedStep2GetPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep2GetPermissions.Click
        If lstSharedStep2SharedMailboxes.Items.Count < 1 Then
            MessageBox.Show("There is no Shared Mailbox selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If chkSharedStep2PermissionFullMailbox.Checked = False And chkSharedStep2PermissionSendAs.Checked = False Then
            MessageBox.Show("No Permission selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Exactly one permission type must be ticked. The two queries return different columns
        ' (User versus Trustee), so their output would not fit one table.
        Dim ChkCounter As Short = 0
        If chkSharedStep2PermissionFullMailbox.Checked = True Then ChkCounter += 1
        If chkSharedStep2PermissionSendAs.Checked = True Then ChkCounter += 1
        If ChkCounter > 1 Then
            MessageBox.Show("With Get-Shared-Mailbox-Permission information you can only select 1 permission!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        txtSharedStep2Output.Text = ""
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        Dim strUser As String
        strUser = lstSharedStep2SharedMailboxes.SelectedItem
        If chkSharedStep2PermissionFullMailbox.Checked = True Then
            If chkSharedStep2GridOut.Checked = True Then
                ' The where filter drops inherited entries and the mailbox's own NT AUTHORITY\SELF
                ' entry, leaving only rights granted explicitly to other users or groups.
                strOffice365Script += "Get-mailboxpermission """ & EscapePowerShellString(strUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.User -like ""NT AUTHORITY\SELF"") } |Select Identity, user, AccessRights | Out-Gridview" & ControlChars.NewLine
            Else
                strOffice365Script += "Get-mailboxpermission """ & EscapePowerShellString(strUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.User -like ""NT AUTHORITY\SELF"") } |Select Identity, user, AccessRights" & ControlChars.NewLine
            End If
        End If
        If chkSharedStep2PermissionSendAs.Checked = True Then
            If chkSharedStep2GridOut.Checked = True Then
                strOffice365Script += "Get-RecipientPermission """ & EscapePowerShellString(strUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.Trustee -like ""NT AUTHORITY\SELF"") } | Select Trustee, AccessControlType, AccessRights | Out-Gridview" & ControlChars.NewLine
            Else
                strOffice365Script += "Get-RecipientPermission """ & EscapePowerShellString(strUser) & """ | where { ($_.IsInherited -eq $false) -and -not ($_.Trustee -like ""NT AUTHORITY\SELF"") } | Select Trustee, AccessControlType, AccessRights" & ControlChars.NewLine
            End If
        End If
        Office365CloseNOVBCRLF()
        Try
            ' When grid output is chosen, the results appear in the Out-GridView window, so the
            ' returned text is discarded.
            If chkSharedStep2GridOut.Checked = True Then
                RunScript(strOffice365Script)
            Else
                txtSharedStep2Output.Text = RunScript(strOffice365Script)
            End If
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub
#End Region
#Region "Shared Step 3"
    ''' <summary>
    ''' Same group query and parsing as step 2, but fills the step 3 list and then enables the
    ''' member button only if at least one group was found.
    ''' </summary>
    Private Sub btnSharedStep3GetDistribitionGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep3GetDistribitionGroups.Click

        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        strOffice365Script = strOffice365Script & "Get-DistributionGroup -RecipientType MailUniversalSecurityGroup |FT Name"
        Office365Close()

        Dim strOffice365Output As String = ""

        Try
            lstSharedStep3DistributionGroups.Items.Clear()

            strOffice365Output = RunScript(strOffice365Script)

            If shtErrorDetected < 1 Then

                Dim objOutput As New TextBox
                Dim lstBoxOutput As New ListBox
                objOutput.Text = strOffice365Output
                lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                For Each siUserinput In lstBoxOutput.Items
                    If Not siUserinput.ToString.Trim = "" And _
                    Not siUserinput.ToString.Trim.StartsWith("---") And _
                    Not siUserinput.ToString.Trim.ToLower = "name" Then
                        lstSharedStep3DistributionGroups.Items.Add(siUserinput.ToString.Trim)
                    End If
                Next

                If lstSharedStep3DistributionGroups.Items.Count > 0 Then lstSharedStep3DistributionGroups.SelectedIndex = 0

                objOutput.Text = ""
                lstBoxOutput.Items.Clear()
                objOutput.Dispose()
                lstBoxOutput.Dispose()
            Else
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Runs after the try block, so the member button is also switched off when the query
        ' failed and the list was left empty.
        If lstSharedStep3DistributionGroups.Items.Count > 0 Then
            btnSharedStep3GetDistribitionMembers.Enabled = True
        Else
            btnSharedStep3GetDistribitionMembers.Enabled = False
        End If

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub
    ''' <summary>
    ''' Lists the primary SMTP addresses of the members of the selected step 3 group.
    ''' </summary>
    Private Sub btnSharedStep3GetDistribitionMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep3GetDistribitionMembers.Click

        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        ' If no group is selected, SelectedItem is Nothing and an empty identity is sent.
        strOffice365Script += "get-distributiongroupmember -Identity """ & EscapePowerShellString(lstSharedStep3DistributionGroups.SelectedItem) & """ |FT PrimarySmtpAddress"
        Office365Close()

        Dim strOffice365Output As String = ""

        Try
            lstSharedStep3DistributionMembers.Items.Clear()

            strOffice365Output = RunScript(strOffice365Script)

            If shtErrorDetected < 1 Then

                Dim objOutput As New TextBox
                Dim lstBoxOutput As New ListBox
                objOutput.Text = strOffice365Output
                lstBoxOutput.Items.AddRange(objOutput.Text.Split(ControlChars.Cr))

                For Each siUserinput In lstBoxOutput.Items
                    ' The header check for "primarysmtpaddress" matches this query's Format-Table
                    ' column; the "name" check is carried over from the group parsing. An address
                    ' line never equals either header, so no member is dropped.
                    If Not siUserinput.ToString.Trim = "" And _
                    Not siUserinput.ToString.Trim.StartsWith("---") And _
                    Not siUserinput.ToString.Trim.ToLower = "name" And _
                    Not siUserinput.ToString.Trim.ToLower = "primarysmtpaddress" Then
                        lstSharedStep3DistributionMembers.Items.Add(siUserinput.ToString.Trim)
                    End If
                Next

                If lstSharedStep3DistributionMembers.Items.Count > 0 Then lstSharedStep3DistributionMembers.SelectedIndex = 0

                objOutput.Text = ""
                lstBoxOutput.Items.Clear()
                objOutput.Dispose()
                lstBoxOutput.Dispose()
            Else
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub
    ''' <summary>
    ''' Adds every user selected in the user list as a member of the selected step 3 group, then
    ''' reloads that group's member list.
    ''' </summary>
    Private Sub btnSharedStep3AddUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep3AddUsers.Click
        If lstSharedStep3DistributionGroups.Items.Count < 1 Then
            MessageBox.Show("No DistributionGroup(s) in list!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If lstBoxUserslist.SelectedItems.Count < 1 Then
            MessageBox.Show("No Users(s) in userlist selected to add!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If lstBoxUserslist.Items.Count < 1 Then
            MessageBox.Show("No Users(s) in userlist to add!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to Add the selected User(s) as Member(s)?", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If MessageBox.Show("If Member(s) are added can take up to 60 minutes before active on Office365!", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        System.Windows.Forms.Application.DoEvents()

        Office365SmallLogin()
        ' One Add-DistributionGroupMember line is appended per selected user, so all additions run
        ' in a single script. With two users selected, the script contains two lines that differ
        ' only in -member.
        For Each Item As Object In lstBoxUserslist.SelectedItems
            strOffice365Script += "Add-DistributionGroupMember -Identity """ & EscapePowerShellString(lstSharedStep3DistributionGroups.SelectedItem) & """ -member """ & EscapePowerShellString(Item) & """" & ControlChars.NewLine
        Next
        Office365CloseNOVBCRLF()
        Try
            ' The output is not shown; the member list refreshed below reflects the result
            ' instead.
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The members handler re-runs the query and restores the status label and buttons, which
        ' this handler leaves in the "Working!" state.
        btnSharedStep3GetDistribitionMembers_Click(sender, e)
    End Sub
#End Region
#End Region


End Class
