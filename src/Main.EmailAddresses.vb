' Manages a mailbox's email addresses (aliases) and the tenant's accepted domains through
' PowerShell scripts, and fills two folder-rights fields from the user list. Each remote action
' follows one pattern: disable the form buttons and show "Working!". It then builds a command in
' the shared strOffice365Script string between a login helper and a close helper, runs it with
' RunScript, and checks shtErrorDetected, where a value below 1 counts as success. Add, remove and
' set-primary each change the mailbox and then re-read its addresses, so
' lstSecEmailSecondaryAdresses is rebuilt from the server after the change. The preview label,
' built from the alias box and the selected domain, is what the add handler validates and sends.
Imports System.Text.RegularExpressions

Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the addresses of the mailbox named in txtSecEmailDetailsIdentity and, when needed, the
    ''' accepted domains. A blank identity stops before any button is disabled, so that path needs
    ''' no re-enable.
    ''' </summary>
    Private Sub btnSecEmailGetEmailaddresses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecEmailGetEmailaddresses.Click
        If txtSecEmailDetailsIdentity.Text.Trim = "" Then
            MessageBox.Show("No User added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        ' DoEvents lets the status label repaint before the script runs on this thread.
        Application.DoEvents()
        Office365SmallLogin()
        ' Select -Expand EmailAddresses yields one proxy address per output line, each keeping its
        ' prefix, such as SMTP: for the primary and smtp: for secondaries.
        strOffice365Script &= "Get-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " | Select -Expand EmailAddresses Alias"
        Office365Close()
        Dim result As String = ""
        Try
            ' The list is cleared before the run, so it stays empty if the script throws or
            ' reports an error.
            lstSecEmailSecondaryAdresses.Items.Clear()
            result = RunScript(strOffice365Script)
            If shtErrorDetected < 1 Then
                Dim TextBoxPlaceholder As New TextBox
                Dim ListboxHolder As New ListBox
                TextBoxPlaceholder.Text = result
                ListboxHolder.Items.AddRange(TextBoxPlaceholder.Text.Split(ControlChars.Cr))
                For Each Item In ListboxHolder.Items
                    ' SIP entries are skipped only in all-upper or all-lower case. Every other
                    ' entry keeps its prefix, because the remove and set-primary handlers test it
                    ' and cut it off.
                    If Item.ToString.Trim <> "" And Item.ToString.Trim.StartsWith("SIP") = False And Item.ToString.Trim.StartsWith("sip") = False Then
                        lstSecEmailSecondaryAdresses.Items.Add(Item.ToString.Trim)
                    End If
                Next
                ' The helper controls only hold text for the split and are disposed once the
                ' entries are copied.
                TextBoxPlaceholder.Text = ""
                ListboxHolder.Items.Clear()
                TextBoxPlaceholder.Dispose()
                ListboxHolder.Dispose()
            Else
                ' ErrorMessage receives the error code, and the address list stays empty.
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Domains are fetched only when the list is empty or blnChangedUserEmailAlias is True, so
        ' repeat lookups reuse the loaded list. This runs even if the address lookup above failed.
        If lstSecEmailDomains.Items.Count < 1 Or blnChangedUserEmailAlias = True Then
            Application.DoEvents()
            Office365SmallLogin()
            ' FT Name prints a "Name" header and a dashed underline before the domain names, and
            ' the filter below drops both.
            strOffice365Script &= "Get-AcceptedDomain |FT Name"
            Office365Close()
            result = ""
            Try
                lstSecEmailDomains.Items.Clear()
                result = RunScript(strOffice365Script)
                If shtErrorDetected < 1 Then
                    Dim TextBoxPlaceholder As New TextBox
                    Dim ListboxHolder As New ListBox
                    TextBoxPlaceholder.Text = result
                    ListboxHolder.Items.AddRange(TextBoxPlaceholder.Text.Split(ControlChars.Cr))
                    For Each Item In ListboxHolder.Items
                        ' Example: the lines "Name", "----" and "Example.com" leave only
                        ' "example.com", stored in lowercase as the preview joins it to the alias.
                        If Item.ToString.Trim <> "" And Item.ToString.Trim.StartsWith("---") = False And Item.ToString.Trim.ToLower <> "name" Then
                            lstSecEmailDomains.Items.Add(Item.ToString.ToLower.Trim)
                        End If
                    Next
                    TextBoxPlaceholder.Text = ""
                    ListboxHolder.Items.Clear()
                    TextBoxPlaceholder.Dispose()
                    ListboxHolder.Dispose()
                    ' The flag is cleared only after a successful fetch, so a failed fetch is
                    ' retried on the next click.
                    blnChangedUserEmailAlias = False
                Else
                    ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    Private Sub txtSecEmailAlias_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSecEmailAlias.TextChanged, lstSecEmailDomains.SelectedIndexChanged
        If lstSecEmailDomains.SelectedItem <> "" Then
            lblSecEmailPreview.Text = txtSecEmailAlias.Text & "@" & lstSecEmailDomains.SelectedItem
        Else
            lblSecEmailPreview.Text = txtSecEmailAlias.Text
        End If
    End Sub

    ''' <summary>
    ''' Adds the preview address to the mailbox as a secondary address. The checks run in order
    ''' (non-blank preview, identity present, format check, Yes/No confirmation), and only after all
    ''' of them are the buttons disabled.
    ''' </summary>
    Private Sub btnSecEmailAddAlias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecEmailAddAlias.Click
        If lblSecEmailPreview.Text.Trim = "" Then
            MessageBox.Show("There is no Alias to add!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If txtSecEmailDetailsIdentity.Text.Trim = "" Then
            MessageBox.Show("There is no Identity of User added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If IsGeldigEmailAdres(lblSecEmailPreview.Text) = False Then
            MessageBox.Show("Emailaddress '" & lblSecEmailPreview.Text & "' is not valid!", "Not Valid Emailaddress", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If MessageBox.Show("Are you sure you want to add Alias '" & lblSecEmailPreview.Text & "'" & vbCrLf & "to '" & txtSecEmailDetailsIdentity.Text & "'", "Add Alias", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()
        Office365Login()
        ' The current address collection is read into $Temp, and the new address is appended with
        ' a lowercase smtp: prefix so it joins as a secondary address. Set-Mailbox then writes the
        ' whole collection back.
        strOffice365Script &= "$Temp = Get-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & vbCrLf
        strOffice365Script &= "$Temp.EmailAddresses += (" & QuotePowerShell("smtp:" & lblSecEmailPreview.Text) & ")" & vbCrLf
        strOffice365Script &= "Set-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " -EmailAddresses $Temp.EmailAddresses" & vbCrLf
        Office365CloseNOVBCRLF()
        Try
            ' The script output is ignored here; a failure is only reported, and the refresh below
            ' still runs.
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Re-reads the addresses with the same parsing as the load handler, so the list reflects
        ' the server after the change.
        Application.DoEvents()
        Office365Login()
        strOffice365Script &= "Get-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " | Select -Expand EmailAddresses Alias"
        Office365Close()
        Dim result As String = ""
        Try
            lstSecEmailSecondaryAdresses.Items.Clear()
            result = RunScript(strOffice365Script)
            If shtErrorDetected < 1 Then
                Dim TextBoxPlaceholder As New TextBox
                Dim ListboxHolder As New ListBox
                TextBoxPlaceholder.Text = result
                ListboxHolder.Items.AddRange(TextBoxPlaceholder.Text.Split(ControlChars.Cr))
                For Each Item In ListboxHolder.Items
                    If Item.ToString.Trim <> "" And Item.ToString.Trim.StartsWith("SIP") = False And Item.ToString.Trim.StartsWith("sip") = False Then
                        lstSecEmailSecondaryAdresses.Items.Add(Item.ToString.Trim)
                    End If
                Next
                TextBoxPlaceholder.Text = ""
                ListboxHolder.Items.Clear()
                TextBoxPlaceholder.Dispose()
                ListboxHolder.Dispose()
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
    ''' Removes the selected secondary address from the mailbox and then reloads the list.
    ''' </summary>
    Private Sub btnSecemailRemoveAlias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecemailRemoveAlias.Click
        If lstSecEmailSecondaryAdresses.SelectedIndex = -1 Then
            MessageBox.Show("No Alias/Emailaddress selected to Remove", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' StartsWith is case-sensitive, so only the uppercase SMTP: entry, the primary, is
        ' blocked; lowercase smtp: entries pass.
        If lstSecEmailSecondaryAdresses.SelectedItem.ToString.StartsWith("SMTP") Then
            MessageBox.Show("You can't Remove your Primary Email Address/Alias!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to Remove '" & lstSecEmailSecondaryAdresses.SelectedItem & "'", "Remove Alias", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()
        Office365Login()
        strOffice365Script &= "Set-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " -EmailAddresses @{remove=" & QuotePowerShell(lstSecEmailSecondaryAdresses.SelectedItem.ToString.Substring(5)) & "}" & vbCrLf

        Office365CloseNOVBCRLF()
        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Reloads the list whether or not the removal succeeded.
        Application.DoEvents()
        Office365Login()
        strOffice365Script &= "Get-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " | Select -Expand EmailAddresses Alias"
        Office365Close()
        Dim result As String = ""
        Try
            lstSecEmailSecondaryAdresses.Items.Clear()
            result = RunScript(strOffice365Script)
            If shtErrorDetected < 1 Then
                Dim TextBoxPlaceholder As New TextBox
                Dim ListboxHolder As New ListBox
                TextBoxPlaceholder.Text = result
                ListboxHolder.Items.AddRange(TextBoxPlaceholder.Text.Split(ControlChars.Cr))
                For Each Item In ListboxHolder.Items
                    If Item.ToString.Trim <> "" And Item.ToString.Trim.StartsWith("SIP") = False And Item.ToString.Trim.StartsWith("sip") = False Then
                        lstSecEmailSecondaryAdresses.Items.Add(Item.ToString.Trim)
                    End If
                Next
                TextBoxPlaceholder.Text = ""
                ListboxHolder.Items.Clear()
                TextBoxPlaceholder.Dispose()
                ListboxHolder.Dispose()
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
    ''' Makes the selected address the primary one by passing it as WindowsEmailAddress, then
    ''' reloads the list from the server.
    ''' </summary>
    Private Sub btnSecEmailSetPrimary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecEmailSetPrimary.Click
        If lstSecEmailSecondaryAdresses.SelectedIndex = -1 Then
            MessageBox.Show("No Alias/Emailaddress selected to set as Primary Emailaddress", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' An entry that already starts with uppercase SMTP is the current primary, so there is
        ' nothing to change.
        If lstSecEmailSecondaryAdresses.SelectedItem.ToString.StartsWith("SMTP") Then
            MessageBox.Show("'" & lstSecEmailSecondaryAdresses.SelectedItem & "' is already your Primary Emailaddress!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to set '" & lstSecEmailSecondaryAdresses.SelectedItem & "' as your Primary Emailaddress?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()
        Office365Login()
        strOffice365Script &= "Set-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " -WindowsEmailAddress " & QuotePowerShell(lstSecEmailSecondaryAdresses.SelectedItem.ToString.Substring(5)) & vbCrLf
        Office365CloseNOVBCRLF()
        Try
            RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then ErrorMessage(shtErrorDetected)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Application.DoEvents()
        Office365Login()
        strOffice365Script &= "Get-Mailbox -Identity " & QuotePowerShell(txtSecEmailDetailsIdentity.Text) & " | Select -Expand EmailAddresses Alias"
        Office365Close()
        Dim result As String = ""
        Try
            lstSecEmailSecondaryAdresses.Items.Clear()
            result = RunScript(strOffice365Script)
            If shtErrorDetected < 1 Then
                Dim TextBoxPlaceholder As New TextBox
                Dim ListboxHolder As New ListBox
                TextBoxPlaceholder.Text = result
                ListboxHolder.Items.AddRange(TextBoxPlaceholder.Text.Split(ControlChars.Cr))
                For Each Item In ListboxHolder.Items
                    If Item.ToString.Trim <> "" And Item.ToString.Trim.StartsWith("SIP") = False And Item.ToString.Trim.StartsWith("sip") = False Then
                        lstSecEmailSecondaryAdresses.Items.Add(Item.ToString.Trim)
                    End If
                Next
                TextBoxPlaceholder.Text = ""
                ListboxHolder.Items.Clear()
                TextBoxPlaceholder.Dispose()
                ListboxHolder.Dispose()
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
    ''' Returns True only if the address passes every check below, taken in order. Each failing
    ''' check except the empty-input one shows its own message before returning False.
    ''' </summary>
    Private Function IsGeldigEmailAdres(ByVal strEmailAdres As String) As Boolean
        Dim EmailAtIndex As Integer
        Dim EmailDotIndex As Integer
        ' Nothing or an empty string fails silently, without a message box.
        If strEmailAdres Is Nothing OrElse strEmailAdres.Length = 0 Then Return False

        'Emailadres langer dan 255 tekens?
        If strEmailAdres.Length > 255 Then
            MessageBox.Show("RFC Check: Emailaddress is longer than 255 characters '" & strEmailAdres & "'")
            Return False
        End If

        ' Wijzigen obv de RFC van 5 nov 2008. ' http://tools.ietf.org/html/rfc5322.
        If Not Regex.IsMatch(strEmailAdres, "^(?("")(""[^""]+?""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9]{2,17}))$", RegexOptions.IgnoreCase) Then
            MessageBox.Show("RFC Check: faulty characters in emailaddress '" & strEmailAdres & "'")
            Return False
        End If

        EmailAtIndex = strEmailAdres.IndexOf("@"c)
        If EmailAtIndex <= 0 Or EmailAtIndex >= strEmailAdres.Length - 4 Then
            ' @ niet gevonden of gevonden op begin of bibna einde : 'niet ok'
            MessageBox.Show("RFC Check: Wrong emailaddress '" & strEmailAdres & "'")
            Return False
        End If

        ' A second @ anywhere after the first fails.
        If strEmailAdres.IndexOf("@"c, EmailAtIndex + 1) >= 0 Then
            'meer dan 1 @ send? dan ook fout 
            MessageBox.Show("RFC Check: Wrong emailaddress '" & strEmailAdres & "'")
            Return False
        End If
        EmailDotIndex = strEmailAdres.LastIndexOf("."c)
        If EmailDotIndex < 0 Or EmailDotIndex > strEmailAdres.Length - 3 Or strEmailAdres.Length - EmailDotIndex > 18 Then
            'foute TLD
            MessageBox.Show("RFC check: Wrong emailaddress '" & strEmailAdres & "'")
            Return False
        End If
        If strEmailAdres.Substring(EmailAtIndex + 1, 1) = "." Then
            ' de @ mag niet gevolgd worden door een .; Dan ook Not ok.
            MessageBox.Show("RFC check: Wrong emailaddress '" & strEmailAdres & "'")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reloads the accepted domains unconditionally, with the same filtering as the conditional
    ''' fetch in the load handler. Unlike that path, it leaves blnChangedUserEmailAlias unchanged.
    ''' </summary>
    Private Sub SecEmailGetDomains_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecEmailGetDomains.Click
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()
        Office365SmallLogin()
        strOffice365Script &= "Get-AcceptedDomain |FT Name"
        Office365Close()
        Dim result As String = ""
        Try
            lstSecEmailDomains.Items.Clear()
            result = RunScript(strOffice365Script)
            If shtErrorDetected < 1 Then
                Dim TextBoxPlaceholder As New TextBox
                Dim ListboxHolder As New ListBox
                TextBoxPlaceholder.Text = result
                ListboxHolder.Items.AddRange(TextBoxPlaceholder.Text.Split(ControlChars.Cr))
                For Each Item In ListboxHolder.Items
                    If Item.ToString.Trim <> "" And Item.ToString.Trim.StartsWith("---") = False And Item.ToString.Trim.ToLower <> "name" Then
                        lstSecEmailDomains.Items.Add(Item.ToString.ToLower.Trim)
                    End If
                Next
                TextBoxPlaceholder.Text = ""
                ListboxHolder.Items.Clear()
                TextBoxPlaceholder.Dispose()
                ListboxHolder.Dispose()
            Else
                ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblStatus.Text = "Ready"
        EnableButtonsOnForm()
    End Sub

    '**********************************************
    '********* Tab : Manage Foldersrights *********
    '**********************************************
    Private Sub btnFoldersAddIdentity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersAddIdentity.Click
        ' Copies the selected user from lstBoxUserslist into the identity field, replacing any
        ' earlier value.
        txtFoldersIdentity.Text = lstBoxUserslist.SelectedItem
    End Sub
    Private Sub btnFoldersAddTrustee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersAddTrustee.Click
        ' Adds every selected user as a trustee without checking for entries already in the list,
        ' so repeated clicks add the same user again.
        For Each Item In lstBoxUserslist.SelectedItems
            lstFoldersTrustee.Items.Add(Item)
        Next
    End Sub

End Class
