' Builds PowerShell scripts for Office 365 and runs them for two areas of the form: bulk updates
' of user attributes, and creation of shared mailboxes and distribution groups, plus listing the
' existing shared mailboxes. Each button handler validates the form, disables the buttons, and
' then fills the shared strOffice365Script string between a login call and a close call. It passes
' that string to RunScript and checks shtErrorDetected afterwards. Text the user enters goes
' through EscapePowerShellText before it is placed inside double quotes in a command. In the
' update area, editing a field ticks its checkbox, and the ticked checkboxes decide which
' set-msoluser lines are written.
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.ComponentModel
Imports System.Security.Permissions

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Update User"

    ''' <summary>
    ''' Writes one set-msoluser command per identity and per ticked field, then runs them all as one
    ''' script and clears the ticks.
    ''' </summary>
    Private Sub btnUpdateUserApplyUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateUserApplyUpdate.Click
        ' The checks run in this order, and the first one that fails shows a message and exits.
        ' Only the display name is refused when empty, so any other ticked field with empty text
        ' is sent as an empty value.
        If lstUpdateUserIdentity.Items.Count < 1 Then
            MessageBox.Show("No User(s) added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf chkUpdateUser03.Checked = True And txtUpdateUserDisplayName.Text.Trim = "" Then
            MessageBox.Show("'Displayname' can't be empty!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf chkUpdateUser15.Checked = True And cmbUpdateUserLocation.SelectedIndex < 0 Then
            MessageBox.Show("You have to select a 'User Location'!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf chkUpdateUser01.Checked = False And chkUpdateUser02.Checked = False And chkUpdateUser03.Checked = False And chkUpdateUser04.Checked = False And chkUpdateUser05.Checked = False And chkUpdateUser06.Checked = False And chkUpdateUser07.Checked = False And chkUpdateUser08.Checked = False And chkUpdateUser09.Checked = False And chkUpdateUser10.Checked = False And chkUpdateUser11.Checked = False And chkUpdateUser12.Checked = False And chkUpdateUser13.Checked = False And chkUpdateUser14.Checked = False And chkUpdateUser15.Checked = False Then
            MessageBox.Show("You have not selected any item to update!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf lstUpdateUserIdentity.Items.Count > 1 Then
            ' With two or more identities the user must confirm, and No leaves before any script
            ' is built.
            If MessageBox.Show("Identity of user(s) contains more than 1 user, Are you sure all users must be updated?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        ' From here on every path reaches EnableButtonsOnForm, because an exception from RunScript
        ' is caught below and does not leave the method.
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"

        ' The commands are appended to strOffice365Script after this login call and before the
        ' close call, so the script runs as login, updates, then close.
        Office365Login()
        ' Lines are grouped per user and follow checkbox order within each user. For example, 2
        ' identities with boxes 01, 03 and 12 ticked give 6 lines: firstname, displayname and city
        ' for the first user, then the same three for the second.
        For Each itemxx In lstUpdateUserIdentity.Items
            If chkUpdateUser01.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -firstname """ & EscapePowerShellText(txtUpdateUserFirstName.Text.Trim) & """" & vbCrLf
            If chkUpdateUser02.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -lastname """ & EscapePowerShellText(txtUpdateUserLastName.Text.Trim) & """" & vbCrLf
            If chkUpdateUser03.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -displayname """ & EscapePowerShellText(txtUpdateUserDisplayName.Text.Trim) & """" & vbCrLf
            If chkUpdateUser04.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -title """ & EscapePowerShellText(txtUpdateUserTitle.Text.Trim) & """" & vbCrLf
            If chkUpdateUser05.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -department """ & EscapePowerShellText(txtUpdateUserDepartment.Text.Trim) & """" & vbCrLf
            If chkUpdateUser06.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -office """ & EscapePowerShellText(txtUpdateUserOffice.Text.Trim) & """" & vbCrLf
            If chkUpdateUser07.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -phonenumber """ & EscapePowerShellText(txtUpdateUserPhoneNumber.Text.Trim) & """" & vbCrLf
            If chkUpdateUser08.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -mobilephone """ & EscapePowerShellText(txtUpdateUserMobileNumber.Text.Trim) & """" & vbCrLf
            If chkUpdateUser09.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -fax """ & EscapePowerShellText(txtUpdateUserFax.Text.Trim) & """" & vbCrLf
            If chkUpdateUser10.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -streetaddress """ & EscapePowerShellText(txtUpdateUserStreetAddress.Text.Trim) & """" & vbCrLf
            If chkUpdateUser11.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -postalcode """ & EscapePowerShellText(txtUpdateUserPostalCode.Text.Trim) & """" & vbCrLf
            If chkUpdateUser12.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -city """ & EscapePowerShellText(txtUpdateUserCity.Text.Trim) & """" & vbCrLf
            If chkUpdateUser13.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -state """ & EscapePowerShellText(txtUpdateUserState.Text.Trim) & """" & vbCrLf
            ' The country comes from the combo's text rather than its index, so no selection check
            ' is needed and typed text is used as is.
            If chkUpdateUser14.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -country """ & EscapePowerShellText(cmbUpdateUserCountry.Text.Trim) & """" & vbCrLf
            ' The usage location is column 1 of the strLanden row at the selected index. The
            ' earlier check guarantees that index is not negative whenever this box is ticked.
            If chkUpdateUser15.Checked = True Then strOffice365Script += "set-msoluser -userprincipalname """ & EscapePowerShellText(itemxx) & """ -usagelocation """ & strLanden(cmbUpdateUserLocation.SelectedIndex, 1) & """" & vbCrLf
        Next
        Office365CloseNOVBCRLF()

        Try
            ' A thrown exception is shown in a message box. Otherwise a positive shtErrorDetected
            ' is passed to ErrorMessage.
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error in script : {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The ticks are cleared after every run, whether it succeeded or failed. The next apply
        ' then sends only the fields edited since this run.
        removecheck()

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Only the checkboxes are reset. The field values stay on the form but are not sent again
    ''' until they are edited or ticked by hand.
    ''' </summary>
    Private Sub removecheck()
        chkUpdateUser01.Checked = False
        chkUpdateUser02.Checked = False
        chkUpdateUser03.Checked = False
        chkUpdateUser04.Checked = False
        chkUpdateUser05.Checked = False
        chkUpdateUser06.Checked = False
        chkUpdateUser07.Checked = False
        chkUpdateUser08.Checked = False
        chkUpdateUser09.Checked = False
        chkUpdateUser10.Checked = False
        chkUpdateUser11.Checked = False
        chkUpdateUser12.Checked = False
        chkUpdateUser13.Checked = False
        chkUpdateUser14.Checked = False
        chkUpdateUser15.Checked = False
    End Sub


    ''' <summary>
    ''' Any change to the text ticks the box, including clearing it or setting it from code.
    ''' Clearing a field therefore queues an empty value for that attribute.
    ''' </summary>
    Private Sub txtUpdateUserFirstName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserFirstName.TextChanged
        chkUpdateUser01.Checked = True
    End Sub

    Private Sub txtUpdateUserLastName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserLastName.TextChanged
        chkUpdateUser02.Checked = True
    End Sub

    Private Sub txtUpdateUserDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserDisplayName.TextChanged
        chkUpdateUser03.Checked = True
    End Sub

    Private Sub txtUpdateUserTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserTitle.TextChanged
        chkUpdateUser04.Checked = True
    End Sub

    Private Sub txtUpdateUserDepartment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserDepartment.TextChanged
        chkUpdateUser05.Checked = True
    End Sub

    Private Sub txtUpdateUserOffice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserOffice.TextChanged
        chkUpdateUser06.Checked = True
    End Sub

    Private Sub txtUpdateUserPhoneNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserPhoneNumber.TextChanged
        chkUpdateUser07.Checked = True
    End Sub

    Private Sub txtUpdateUserMobileNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserMobileNumber.TextChanged
        chkUpdateUser08.Checked = True
    End Sub

    Private Sub txtUpdateUserFax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserFax.TextChanged
        chkUpdateUser09.Checked = True
    End Sub

    Private Sub txtUpdateUserStreetAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserStreetAddress.TextChanged
        chkUpdateUser10.Checked = True
    End Sub

    Private Sub txtUpdateUserPostalCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserPostalCode.TextChanged
        chkUpdateUser11.Checked = True
    End Sub

    Private Sub txtUpdateUserCity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserCity.TextChanged
        chkUpdateUser12.Checked = True
    End Sub

    Private Sub txtUpdateUserState_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateUserState.TextChanged
        chkUpdateUser13.Checked = True
    End Sub

    ''' <summary>
    ''' Only a change of selected index ticks this box.
    ''' </summary>
    Private Sub cmbUpdateUserCountry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUpdateUserCountry.SelectedIndexChanged
        chkUpdateUser14.Checked = True
    End Sub

    ''' <summary>
    ''' Ticking this box makes the location check in the apply handler require a selection.
    ''' </summary>
    Private Sub cmbUpdateUserLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUpdateUserLocation.SelectedIndexChanged
        chkUpdateUser15.Checked = True
    End Sub

    Private Sub btnUpdateUserClearIdentity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateUserClearIdentity.Click
        ' After this the apply handler refuses to run until identities are added again.
        lstUpdateUserIdentity.Items.Clear()
    End Sub

#End Region

#Region "Create Shared Mailbox"

    ''' <summary>
    ''' Runs two separate scripts: the first creates the shared mailbox and the second sets its
    ''' quotas and reads one of them back. Both outputs are collected in txtSharedStep1Output.
    ''' </summary>
    Private Sub btnSharedStep1CreateShared_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep1CreateShared.Click

        ' The checks require a non-empty identity, a non-empty alias, an "@" in the identity and a
        ' non-empty friendly name, in that order. The last step asks the user to confirm, and
        ' Cancel leaves before any work is done.
        If txtSharedStep1NewIdentity.Text.Trim = "" Then
            MessageBox.Show("Please enter a Identity name for Shared Mailbox creation!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf txtSharedStep1NewAlias.Text.Trim = "" Then
            MessageBox.Show("Please enter a Alias name for Shared Mailbox creation!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf txtSharedStep1NewIdentity.Text.Trim.Contains("@") = False Then
            MessageBox.Show("Identity name is incorrect, It must be like info@domain.com", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf txtSharedStep1NewFriendly.Text.Trim = "" Then
            MessageBox.Show("Please enter a Friendly name for Shared Mailbox creation!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf MessageBox.Show("This can take some time, so be patient! Between 1 - 10 minutes", "Info", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' The output box is cleared so that it shows only this run.
        txtSharedStep1Output.Text = ""

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        ' Lets the status label and the disabled buttons repaint before RunScript blocks the UI
        ' thread.
        Application.DoEvents()

        Office365SmallLogin()
        ' The friendly name becomes the mailbox Name, which the second script uses to find the
        ' mailbox.
        strOffice365Script = strOffice365Script & "New-Mailbox -Name """ & EscapePowerShellText(txtSharedStep1NewFriendly.Text) & """ -Alias """ & EscapePowerShellText(txtSharedStep1NewAlias.Text) & """ -Shared -PrimarySMTPAddress """ & EscapePowerShellText(txtSharedStep1NewIdentity.Text) & """" & vbCrLf
        ' The 10-second pause runs inside the script after creation, before the close call.
        strOffice365Script = strOffice365Script & "start-sleep -s 10" & vbCrLf
        Office365CloseNOVBCRLF()
        Try
            ' The first script's output replaces the box's contents, and the second script's
            ' output is appended after it.
            txtSharedStep1Output.Text = RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Application.DoEvents()

        ' The second script is built and run even if the first one threw or reported an error.
        Office365SmallLogin()
        ' The limits rise in steps: a warning at 4.5GB, sending blocked at 4.75GB, and sending and
        ' receiving blocked at 5GB.
        strOffice365Script = strOffice365Script & "Set-Mailbox """ & EscapePowerShellText(txtSharedStep1NewFriendly.Text) & """ -ProhibitSendReceiveQuota 5GB -ProhibitSendQuota 4.75GB -IssueWarningQuota 4.5GB" & vbCrLf
        strOffice365Script = strOffice365Script & "start-sleep -s 3" & vbCrLf
        ' Reads ProhibitSendQuota back as a table so that the applied value appears in the output
        ' box.
        strOffice365Script = strOffice365Script & "get-mailbox """ & EscapePowerShellText(txtSharedStep1NewFriendly.Text) & """ | FT ProhibitsendQuota" & vbCrLf

        Office365CloseNOVBCRLF()

        Try
            txtSharedStep1Output.Text = txtSharedStep1Output.Text & RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Creates a distribution group of type Security with the given name and primary SMTP address,
    ''' and can optionally hide it from address lists.
    ''' </summary>
    Private Sub btnSharedStep1CreateDistriGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep1CreateDistriGroup.Click
        ' Checks run in order and the first failure exits: the name must be non-empty, and the
        ' SMTP address must be non-empty and contain "@". No confirmation is asked.
        If txtSharedStep1NewDistriGroup.Text.Trim = "" Then
            MessageBox.Show("Please enter a Name for DistributionGroup creation!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf txtSharedStep1NewDistriIdentitySMTP.Text.Trim = "" Then
            MessageBox.Show("Please enter a Primary SMTP for DistributionGroup creation!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf txtSharedStep1NewDistriIdentitySMTP.Text.Trim.Contains("@") = False Then
            MessageBox.Show("Primary SMTP is incorrect, It must be like infoDG@domain.com", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        txtSharedStep1Output.Text = ""

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()
        strOffice365Script = strOffice365Script & "New-DistributionGroup -Name """ & EscapePowerShellText(txtSharedStep1NewDistriGroup.Text) & """  -Type ""Security"" -PrimarySmtpAddress """ & EscapePowerShellText(txtSharedStep1NewDistriIdentitySMTP.Text) & """" & vbCrLf
        ' When hiding is requested, the script waits 3 seconds after creation and then sets the
        ' hidden flag on the group, found by its name.
        If chkSharedHideFromAddressList.Checked = True Then
            strOffice365Script = strOffice365Script & "start-sleep -s 3" & vbCrLf
            strOffice365Script = strOffice365Script & "set-DistributionGroup """ & EscapePowerShellText(txtSharedStep1NewDistriGroup.Text) & """ -HiddenFromAddressListsEnabled $true" & vbCrLf
        End If
        Office365CloseNOVBCRLF()
        Try
            txtSharedStep1Output.Text = RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Fills an empty alias with the part of the identity before its first "@". A non-empty alias
    ''' is never overwritten.
    ''' </summary>
    Private Sub txtSharedStep1NewIdentity_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSharedStep1NewIdentity.LostFocus
        Try
            If txtSharedStep1NewAlias.Text.Trim = "" And txtSharedStep1NewIdentity.Text.Contains("@") Then
                txtSharedStep1NewAlias.Text = txtSharedStep1NewIdentity.Text.Substring(0, txtSharedStep1NewIdentity.Text.IndexOf("@"))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs a query for shared mailboxes and turns its table output into the list of names,
    ''' selecting the first one.
    ''' </summary>
    Private Sub btnSharedStep2GetSharedMailboxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSharedStep2GetSharedMailboxes.Click

        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()
        ' Format-Table output has a header line "Name", a dashed separator line and then one name
        ' per line, and the parsing below depends on that layout.
        strOffice365Script = strOffice365Script & "Get-mailbox -RecipientType sharedmailbox |FT Name"
        Office365Close()

        Dim listStringSharedmailboxen As String = ""
        Try
            ' The list is cleared before the run, so it stays empty when the script throws or
            ' reports an error.
            lstSharedStep2SharedMailboxes.Items.Clear()
            listStringSharedmailboxen = RunScript(strOffice365Script)

            ' Output is parsed only when no error was flagged, and otherwise ErrorMessage is
            ' called.
            If shtErrorDetected < 1 Then

                Dim TextBox1 As New TextBox
                Dim ListBox1 As New ListBox

                TextBox1.Text = listStringSharedmailboxen.ToString
                ' The output is split on carriage returns only. The line feed left at the start of
                ' each piece is removed by the Trim calls below.
                ListBox1.Items.AddRange(TextBox1.Text.Split(ControlChars.Cr))
                For Each lb In ListBox1.Items

                    ' Skips blank lines, the dashed separator and the "Name" header in any case.
                    ' For example, the lines "Name", "----", "Shared1" and "" leave only
                    ' "Shared1".
                    If lb.ToString.Trim <> "" And lb.ToString.Trim.StartsWith("---") = False And lb.ToString.Trim.ToLower <> "name" Then
                        lstSharedStep2SharedMailboxes.Items.Add(lb.ToString.Trim)
                    End If
                Next

                ' Selects the first name only when at least one was found, because setting index 0
                ' on an empty list would throw.
                If lstSharedStep2SharedMailboxes.Items.Count > 0 Then lstSharedStep2SharedMailboxes.SelectedIndex = 0

                ' The TextBox and ListBox are only temporary buffers for splitting the output, and
                ' they are disposed here.
                TextBox1.Text = ""
                ListBox1.Items.Clear()
                TextBox1.Dispose()
                ListBox1.Dispose()

            Else
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub


#End Region

    ' Escapes text for use inside a double-quoted PowerShell string.
    Private Function EscapePowerShellText(ByVal value As Object) As String
        ' Accepts any object, so list items can be passed directly. Nothing becomes an empty
        ' string.
        Dim text As String = If(value Is Nothing, "", value.ToString)
        ' Backticks must be doubled first, before the other replacements add their own backticks,
        ' or those added backticks would be doubled too. For example, x`$ becomes x``$ here and
        ' then x```$ after the dollar step, which PowerShell reads back as x`$.
        text = text.Replace("`", "``")
        text = text.Replace("""", "`""")
        text = text.Replace("$", "`$")
        ' Three more characters get a backtick in front of them in the same way as the plain
        ' double quote.
        text = text.Replace(ChrW(&H201C), "`" & ChrW(&H201C))
        text = text.Replace(ChrW(&H201D), "`" & ChrW(&H201D))
        text = text.Replace(ChrW(&H201E), "`" & ChrW(&H201E))
        Return text
    End Function

End Class
