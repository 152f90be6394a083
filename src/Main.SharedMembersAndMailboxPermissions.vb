' Windows Forms handlers that build Exchange Online PowerShell command text from list selections
' and check boxes, run it, and show the results or errors. Each action follows the same order:
' check the lists and confirm with the user, disable the buttons and show a working status, call
' Office365SmallLogin, append one command line per target to the shared strOffice365Script field,
' call a closing helper, then pass the whole text to RunScript and check shtErrorDetected. Every
' list value is passed through EscapePowerShellString before it is placed inside double quotes.
' Selected group members or users are copied into the trustee list that the permission actions
' loop over.
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.Security
Imports System.Text
Imports System.Drawing.Text

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Common"

    ''' <summary>
    ''' Makes a value safe to embed between double quotes in PowerShell by putting a backtick before
    ''' each backtick, dollar sign and double quote. It does the same for the curly quotes U+201C,
    ''' U+201D and U+201E, because PowerShell also treats those as string delimiters. For example,
    ''' Sales$"Team becomes Sales`$`"Team. Nothing returns an empty string, and any other object is
    ''' converted with CStr.
    ''' </summary>
    Private Function EscapePowerShellString(ByVal value As Object) As String

        If value Is Nothing Then
            Return ""
        End If

        Dim sbEscaped As New StringBuilder
        For Each chrValue As Char In CStr(value)
            ' The backtick is in the set itself, so an existing backtick is doubled and cannot
            ' combine with the next character.
            If "`$""".IndexOf(chrValue) >= 0 OrElse chrValue = ChrW(8220) OrElse chrValue = ChrW(8221) OrElse chrValue = ChrW(8222) Then
                sbEscaped.Append("`"c)
            End If
            sbEscaped.Append(chrValue)
        Next

        Return sbEscaped.ToString()

    End Function

    ''' <summary>
    ''' Removes every selected member from the one group selected in the groups list, after two
    ''' confirmations, then reloads the member list.
    ''' </summary>
    Private Sub btnSharedStep3RemoveUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep3RemoveUser.Click

        If lstSharedStep3DistributionGroups.Items.Count < 1 Then
            MessageBox.Show("No DistributionGroup(s) in list!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        If lstSharedStep3DistributionMembers.Items.Count < 1 Then
            MessageBox.Show("No Member(s) in list to remove!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' Both dialogs must be answered OK. Cancel on either one leaves the form unchanged,
        ' because the buttons are not yet disabled.
        If MessageBox.Show("Are you sure you want to Remove the selected Member(s)?", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = DialogResult.Cancel Then
            Exit Sub
        End If

        If MessageBox.Show("If Member(s) are removed can take up to 60 minutes before active on Office365!", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = DialogResult.Cancel Then
            Exit Sub
        End If

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        ' DoEvents lets the disabled buttons and the "Working!" label repaint before the blocking
        ' script run.
        Application.DoEvents()

        Office365SmallLogin()

        ' One command line is added per selected member. For example, two selected members produce
        ' two Remove-DistributionGroupMember lines. If no member is selected, the script still
        ' runs, with only the login and close parts.
        For Each item In lstSharedStep3DistributionMembers.SelectedItems

            ' -Confirm:$false stops the cmdlet from prompting, which the non-interactive run could
            ' not answer.
            strOffice365Script += "Remove-DistributionGroupMember -Identity """ & EscapePowerShellString(lstSharedStep3DistributionGroups.SelectedItem) & """ -member """ & EscapePowerShellString(item) & """ -Confirm:$false" & vbCrLf

        Next

        Office365CloseNOVBCRLF()

        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Calling the member-list handler reloads the list, so removed members drop out of it.
        btnSharedStep3GetDistribitionMembers_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Copies the selected group members into the trustee list used by the permission step. It does
    ''' not check for duplicates, so clicking twice adds each member twice.
    ''' </summary>
    Private Sub btnSharedStep3MoveMembersUserPermissions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep3MoveMembersUserPermissions.Click

        For Each item In lstSharedStep3DistributionMembers.SelectedItems

            lstSharedStep4PermissonTrustee.Items.Add(item)

        Next

    End Sub

#End Region

#Region "Permissions"

    ''' <summary>
    ''' Lists shared mailboxes by running a table-formatted Get-Mailbox and reading the mailbox
    ''' names back out of the text output.
    ''' </summary>
    Private Sub btnSharedStep4GetSharedMailboxes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep4GetSharedMailboxes.Click

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()

        ' This command has no trailing line break and is paired with Office365Close, while the
        ' commands that end in vbCrLf use Office365CloseNOVBCRLF.
        strOffice365Script += "Get-mailbox -RecipientType sharedmailbox |FT Name"

        Office365Close()

        Dim strScriptOutput As String = ""

        Try

            ' The list is cleared before the run, so it stays empty if the script fails.
            lstSharedStep4SharedMailboxes.Items.Clear()
            strScriptOutput = RunScript(strOffice365Script)

            If shtErrorDetected < 1 Then

                ' The temporary TextBox and ListBox only hold the output while it is split into
                ' lines. Both are disposed after parsing.
                Dim objTextBox As New TextBox
                Dim lstListBox As New ListBox

                objTextBox.Text = strScriptOutput
                lstListBox.Items.AddRange(objTextBox.Text.Split(ControlChars.CrLf))
                For Each item In lstListBox.Items
                    ' Each piece is trimmed, so leftover line-break characters and padding go.
                    ' Blank lines, the dashed underline and the Name header are dropped. For
                    ' example, output with the lines Name, ----, Sales and HR yields Sales and HR.
                    If Not item.ToString.Trim = "" And Not item.ToString.Trim.StartsWith("---") And Not item.ToString.Trim.ToLower = "name" Then
                        lstSharedStep4SharedMailboxes.Items.Add(item.ToString().Trim)
                    End If

                Next
                ' Selecting the first entry makes sure that later actions, which read
                ' SelectedItem, have a mailbox to act on.
                If lstSharedStep4SharedMailboxes.Items.Count > 0 Then
                    lstSharedStep4SharedMailboxes.SelectedIndex = 0
                End If

                objTextBox.Text = ""
                lstListBox.Items.Clear()
                objTextBox.Dispose()
                lstListBox.Dispose()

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
    ''' Deletes the selected shared mailbox with Remove-Mailbox, then relists the mailboxes.
    ''' </summary>
    Private Sub btnSharedStep4ClearSharedMailboxes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep4ClearSharedMailboxes.Click

        ' This checks only that the list has entries. SelectedItem is normally set, because the
        ' listing handler selects the first entry.
        If lstSharedStep4SharedMailboxes.Items.Count < 1 Then

            MessageBox.Show("There is no Shared Mailbox selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub

        End If

        If MessageBox.Show("Are you sure you want to Remove the Shared Mailbox '" & lstSharedStep4SharedMailboxes.SelectedItem & "'", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = DialogResult.Cancel Then
            Exit Sub
        End If

        txtSharedStep4Output.Text = ""

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()


        Office365SmallLogin()

        strOffice365Script += "remove-mailbox """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -Confirm:$false" & vbCrLf

        Office365CloseNOVBCRLF()

        Try

            txtSharedStep4Output.Text = RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                ErrorMessage(shtErrorDetected)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The listing handler also sets the status back to Ready and re-enables the buttons, so
        ' this handler does neither itself.
        btnSharedStep4GetSharedMailboxes_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Appends the users selected in the main user list to the trustee list, without removing
    ''' duplicates.
    ''' </summary>
    Private Sub btnSharedStep4PermissionAddTrustee_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep4PermissionAddTrustee.Click

        For Each item In lstBoxUserslist.SelectedItems

            lstSharedStep4PermissonTrustee.Items.Add(item)

        Next

    End Sub

    Private Sub btnSharedStep4PermissionClearTrustee_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep4PermissionClearTrustee.Click

        lstSharedStep4PermissonTrustee.Items.Clear()

    End Sub

    ''' <summary>
    ''' Builds one command per trustee for each chosen permission, granting or removing it depending
    ''' on the radio button, on the single selected shared mailbox.
    ''' </summary>
    Private Sub btnSharedStep4ApplyPermissions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep4ApplyPermissions.Click

        ' Or evaluates both counts. Either list being empty stops the action before any
        ' confirmation.
        If lstSharedStep4SharedMailboxes.Items.Count < 1 Or lstSharedStep4PermissonTrustee.Items.Count < 1 Then
            MessageBox.Show("No Shared Mailbox(es) or Users(s) in list!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        ElseIf chkSharedStep4PermissionFullMailbox.Checked = False And chkSharedStep4PermissionSendAs.Checked = False And chkSharedStep4PermissionOutlookMapping.Checked = False Then
            MessageBox.Show("No Permission selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' The grant and remove confirmations depend on the radio buttons. If neither is checked,
        ' no confirmation appears and no permission lines are added.
        If rdoSharedStep4PermissionGrant.Checked = True Then

            If MessageBox.Show("Grant selected Permission(s) on all Trustee(s) in list" & vbCrLf & "on Shared Mailbox:" & vbCrLf & lstSharedStep4SharedMailboxes.SelectedItem, "Continue?", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = DialogResult.Cancel Then
                Exit Sub
            End If

        End If

        If rdoSharedStep4PermissionRemove.Checked = True Then

            If MessageBox.Show("Remove selected Permission(s) on all Trustee(s) in list" & vbCrLf & "from Shared Mailbox:" & vbCrLf & lstSharedStep4SharedMailboxes.SelectedItem, "Continue?", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = DialogResult.Cancel Then
                Exit Sub
            End If

        End If

        If MessageBox.Show("If Permissions are Granted or Removed can take up to 60 minutes before active on Office365!", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = DialogResult.Cancel Then
            Exit Sub
        End If

        txtSharedStep4Output.Text = ""

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()

        ' In grant mode, the check boxes choose the command. Full access plus mapping gives
        ' FullAccess with Automapping $true. Full access alone gives FullAccess with Automapping
        ' $false. Mapping alone gives FullAccess with Automapping $true but no InheritanceType.
        ' Send As adds an Add-RecipientPermission line. For example, two trustees with Full access
        ' and Send As checked produce four lines.
        If rdoSharedStep4PermissionGrant.Checked = True Then


            For Each item In lstSharedStep4PermissonTrustee.Items

                ' InheritanceType All is sent only when the Full access box is checked.
                If chkSharedStep4PermissionFullMailbox.Checked = True Then
                    If chkSharedStep4PermissionOutlookMapping.Checked = True Then
                        strOffice365Script += "Add-MailboxPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(item) & """ -AccessRights FullAccess -InheritanceType All -Automapping $true" & vbCrLf
                    Else
                        strOffice365Script += "Add-MailboxPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(item) & """ -AccessRights FullAccess -InheritanceType All -Automapping $false" & vbCrLf
                    End If
                End If

                If chkSharedStep4PermissionFullMailbox.Checked = False And chkSharedStep4PermissionOutlookMapping.Checked = True Then
                    strOffice365Script += "Add-MailboxPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(item) & """ -AccessRights FullAccess -Automapping $true" & vbCrLf
                End If


                If chkSharedStep4PermissionSendAs.Checked = True Then
                    strOffice365Script += "Add-RecipientPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -Trustee """ & EscapePowerShellString(item) & """ -AccessRights SendAs -Confirm:$false" & vbCrLf
                End If

            Next

        End If

        ' In remove mode, Full access removes the FullAccess right and Send As removes the SendAs
        ' recipient right, one line each per trustee.
        If rdoSharedStep4PermissionRemove.Checked = True Then

            For Each item In lstSharedStep4PermissonTrustee.Items

                If chkSharedStep4PermissionFullMailbox.Checked = True Then
                    strOffice365Script += "Remove-MailboxPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(item) & """ -AccessRights FullAccess -Confirm:$false" & vbCrLf
                End If

                If chkSharedStep4PermissionFullMailbox.Checked = False And chkSharedStep4PermissionOutlookMapping.Checked = True Then
                    strOffice365Script += "Add-MailboxPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -User """ & EscapePowerShellString(item) & """ -AccessRights FullAccess -Automapping $false" & vbCrLf
                End If

                If chkSharedStep4PermissionSendAs.Checked = True Then
                    strOffice365Script += "Remove-RecipientPermission """ & EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem) & """ -Trustee """ & EscapePowerShellString(item) & """ -AccessRights SendAs -Confirm:$false" & vbCrLf
                End If

            Next

        End If

        Office365CloseNOVBCRLF()

        Try

            txtSharedStep4Output.Text = RunScript(strOffice365Script)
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
    ''' Shows the explicit permissions on the selected shared mailbox for one permission type,
    ''' either in the output box or in a grid window.
    ''' </summary>
    Private Sub btnSharedStep4GetPermissions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSharedStep4GetPermissions.Click


        If lstSharedStep4SharedMailboxes.Items.Count < 1 Then
            MessageBox.Show("There is no Shared Mailbox selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        ElseIf chkSharedStep4PermissionOutlookMapping.Checked = True Then
            MessageBox.Show("There is currently no status possible on Outlook Mapping!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        ElseIf chkSharedStep4PermissionFullMailbox.Checked = False And chkSharedStep4PermissionSendAs.Checked = False Then
            MessageBox.Show("No Permission selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If


        ' shtCount counts the checked permission boxes. The earlier check already rejects zero, so
        ' reaching the query requires exactly one.
        Dim shtCount As Int16 = 0

        If chkSharedStep4PermissionFullMailbox.Checked = True Then
            shtCount += 1
        End If

        If chkSharedStep4PermissionSendAs.Checked = True Then
            shtCount += 1
        End If

        If shtCount > 1 Then
            MessageBox.Show("With Get-Shared-Mailbox-Permission information you can only select 1 permission!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If


        txtSharedStep4Output.Text = ""

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()


        Office365SmallLogin()

        ' The mailbox name is escaped once and reused in whichever query is built.
        Dim strSharedMailbox As String = EscapePowerShellString(lstSharedStep4SharedMailboxes.SelectedItem)


        If chkSharedStep4PermissionFullMailbox.Checked = True Then
            If chkSharedStep4GridOut.Checked = True Then
                ' The where filter keeps only entries set directly on the mailbox. It drops
                ' inherited rights and the mailbox's own NT AUTHORITY\SELF entry.
                ' Get-RecipientPermission below applies the same filter on Trustee.
                strOffice365Script += "Get-mailboxpermission """ & strSharedMailbox & """ | where { ($_.IsInherited -eq $false) -and -not ($_.User -like ""NT AUTHORITY\SELF"") } |Select Identity, user, AccessRights | Out-Gridview" & vbCrLf
            Else
                strOffice365Script += "Get-mailboxpermission """ & strSharedMailbox & """ | where { ($_.IsInherited -eq $false) -and -not ($_.User -like ""NT AUTHORITY\SELF"") } |Select Identity, user, AccessRights" & vbCrLf
            End If
        End If


        If chkSharedStep4PermissionSendAs.Checked = True Then
            If chkSharedStep4GridOut.Checked = True Then
                strOffice365Script = strOffice365Script + "Get-RecipientPermission """ & strSharedMailbox & """ | where { ($_.IsInherited -eq $false) -and -not ($_.Trustee -like ""NT AUTHORITY\SELF"") } | Select Trustee, AccessControlType, AccessRights | Out-Gridview" & vbCrLf
            Else
                strOffice365Script = strOffice365Script + "Get-RecipientPermission """ & strSharedMailbox & """ | where { ($_.IsInherited -eq $false) -and -not ($_.Trustee -like ""NT AUTHORITY\SELF"") } | Select Trustee, AccessControlType, AccessRights" & vbCrLf
            End If
        End If

        Office365CloseNOVBCRLF()

        Try
            ' With grid output the results appear in the Out-GridView window, so the returned text
            ' is not put in the output box.
            If chkSharedStep4GridOut.Checked = True Then
                RunScript(strOffice365Script)
            Else
                txtSharedStep4Output.Text = RunScript(strOffice365Script)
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

#Region "SharedMailbox"



    ''' <summary>
    ''' Copies the user selected in the main user list into the identity box. If no user is
    ''' selected, the box ends up empty.
    ''' </summary>
    Private Sub btnSecEmailAddSelectedUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSecEmailAddSelectedUser.Click

        txtSecEmailDetailsIdentity.Text = lstBoxUserslist.SelectedItem

    End Sub

#End Region



End Class
