' Event handlers for the main form that build and run PowerShell scripts for Office 365 tasks:
' setting, clearing and listing mail forwarding, loading accepted domains to move users to a new
' sign-in domain, and reading a user's details into edit fields. Each handler follows the same
' order. It disables the buttons and shows "Working!", starts the shared strOffice365Script with a
' login prefix, appends commands with user-entered values passed through EscapePS, closes the
' script, runs it with RunScript, and checks shtErrorDetected before using the output. Output is
' split on carriage returns into temporary list items before it is shown. Users chosen in
' lstBoxUserslist are queued into per-task list boxes, and later handlers read those queues.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Forwarding "

    '~~> Sub that will apply the forwarding options selected on the GUI
    Private Sub btnFordwardApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFordwardApply.Click

        ' An empty identity only produces a message. The wording depends on whether the SMTP
        ' address is also missing while enabling is chosen. No Exit Sub is needed because all the
        ' work sits in the Else branch.
        If txtForwardIdentity.Text = "" Then

            If txtForwardSMTP.Text = "" And rdoForwardEnable.Checked Then

                MessageBox.Show("No User or Forwarding SMTP address added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                MessageBox.Show("No User added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If


        Else

            ' An empty SMTP address is only refused when enabling. Disabling works without one,
            ' because it sets the forwarding address to $null.
            If txtForwardSMTP.Text = "" And rdoForwardEnable.Checked Then

                MessageBox.Show("No Forwarding SMTP address added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            Else

                'GUI
                DisableButtonsOnForm()
                lblStatus.Text = "Working!"
                Application.DoEvents()

                '~~> prepare script
                Office365SmallLogin()

                '~~> Enable forwarding
                If rdoForwardEnable.Checked Then

                    If chkForwardBothForwardMailbox.Checked Then

                        ' With $true, mail is kept in the mailbox and also forwarded. The $false
                        ' branch below forwards without keeping a local copy.
                        strOffice365Script &= "Set-Mailbox -Identity """ & EscapePS(txtForwardIdentity.Text) & """ -ForwardingSmtpAddress """ & EscapePS(txtForwardSMTP.Text) & """ –DeliverToMailboxAndForward $true" & vbNewLine

                    Else

                        strOffice365Script &= "Set-Mailbox -Identity """ & EscapePS(txtForwardIdentity.Text) & """ -ForwardingSmtpAddress """ & EscapePS(txtForwardSMTP.Text) & """ –DeliverToMailboxAndForward $false" & vbNewLine

                    End If

                End If

                '~~> Disable forwarding
                If rdoForwardDisable.Checked Then

                    ' Disabling clears the forwarding address as well as the keep-a-copy flag. The
                    ' Get-Mailbox line appended afterwards shows the result for either choice.
                    strOffice365Script &= "Set-Mailbox -Identity """ & EscapePS(txtForwardIdentity.Text) & """ -DeliverToMailboxAndForward $false -ForwardingSMTPAddress $null" & vbNewLine

                End If

                '~~> show user forwarding
                strOffice365Script &= "Get-Mailbox -Identity """ & EscapePS(txtForwardIdentity.Text) & """ | Select ForwardingSmtpAddress" & vbNewLine

                '~~> Close script
                Office365CloseNOVBCRLF()


                ' RunScript's text goes straight into the output box, even when shtErrorDetected
                ' is then found above zero and ErrorMessage is shown.
                Try

                    '~~> Get Forwarded settings
                    txtForwardOutput.Text = RunScript(strOffice365Script)

                    If shtErrorDetected > 0 Then

                        ErrorMessage(shtErrorDetected)

                    End If

                Catch ex As Exception

                    ' Exceptions are caught here, so the status reset and button re-enable below
                    ' still run after a failure.
                    MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try

                lblStatus.Text = "Ready"

                EnableButtonsOnForm()

            End If

        End If

    End Sub

    '~~> Sub to get ALL the users that have forwarding settings
    Private Sub btnGetAllFordwards_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetAllFordwards.Click

        ' The output box is cleared first because the results are appended to it line by line with
        ' &=.
        txtForwardOutput.Text = ""

        'GUI
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        '~~> prepare script
        Office365SmallLogin()

        '~~> Get forwarding of all mailboxes
        strOffice365Script &= "Get-Mailbox -RecipientType UserMailbox | Select UserPrincipalName,ForwardingSmtpAddress" & vbNewLine

        '~~> Close script
        Office365CloseNOVBCRLF()

        '~~> Output variable
        Dim strOutput As String = ""

        ' The raw output is only parsed when shtErrorDetected is below 1; otherwise only
        ' ErrorMessage is shown.
        Try

            '~~> Get all forwards
            strOutput = RunScript(strOffice365Script)

            If shtErrorDetected < 1 Then

                '~~> Create new items and text
                Dim txtOutput As New TextBox
                ' A TextBox and ListBox created in code are used only as holders for the split
                ' lines. They are never shown and are disposed once the loop is done.
                Dim lstVariables As New ListBox

                txtOutput.Text = strOutput
                ' Splitting on carriage return alone leaves each line feed at the start of the
                ' next piece. For "a" CR LF "b" CR LF, the pieces are "a", LF+"b" and LF. The Trim
                ' test below drops the last piece because it is whitespace only.
                lstVariables.Items.AddRange((txtOutput.Text).Split(ControlChars.Cr))

                '~~> Add items to textbox
                For Each strLstItem In lstVariables.Items

                    If strLstItem.ToString.Trim <> "" Then

                        txtForwardOutput.Text &= strLstItem.ToString & vbNewLine

                    End If

                Next strLstItem

                '~~> Clear and dispose items
                txtOutput.Text = ""
                lstVariables.Items.Clear()
                txtOutput.Dispose()
                lstVariables.Dispose()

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

#Region " Login/ Change Username "

    ''' <summary>
    ''' Fills lstChangeLoginDomains with the tenant's accepted domain names, which become the
    ''' choices for a new sign-in domain.
    ''' </summary>
    Private Sub btnChangeLoginGetDomains_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeLoginGetDomains.Click

        'GUI
        DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        '~~> Connect to Office 365
        Office365SmallLogin()

        '~~> Get accepted domains
        strOffice365Script &= "Get-AcceptedDomain |FT Name"

        '~~> Close script
        Office365Close()

        '~~> Output variable
        Dim strOutput As String = ""

        ' The domain list is cleared before the run, so a failed run leaves it empty rather than
        ' showing stale domains.
        Try
            'clear domains listbox
            lstChangeLoginDomains.Items.Clear()

            '~~> Get all domains
            strOutput = RunScript(strOffice365Script)

            If shtErrorDetected < 1 Then

                '~~> Create new items and text
                Dim txtOutput As New TextBox
                Dim lstVariables As New ListBox

                txtOutput.Text = strOutput
                lstVariables.Items.AddRange((txtOutput.Text).Split(ControlChars.Cr))

                '~~> Add items to listbox
                For Each strLstItem In lstVariables.Items

                    ' Format-Table output carries a "Name" header, a dashed underline and blank
                    ' lines, and all three are skipped. For "Name", "----", "Example.com", only
                    ' "example.com" is added.
                    If strLstItem.ToString.Trim <> "" And _
                    Not strLstItem.ToString.Trim.StartsWith("---") And _
                    strLstItem.ToString.Trim.ToLower <> "name" Then

                        ' Domains are stored trimmed and lowercased. This is the form that
                        ' btnChangeUserAddUser_Click compares users' domain parts against and that
                        ' Apply uses when building new names.
                        lstChangeLoginDomains.Items.Add(strLstItem.ToString.ToLower.Trim)

                    End If

                Next strLstItem

                '~~> Clear and dispose items
                txtOutput.Text = ""
                lstVariables.Items.Clear()
                txtOutput.Dispose()
                lstVariables.Dispose()

            Else

                ErrorMessage(shtErrorDetected)

            End If

        Catch ex As Exception

            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        lblStatus.Text = "Ready"

        EnableButtonsOnForm()
    End Sub

    '~~> Clear the list of new user
    Private Sub btnChangeLoginClearUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeLoginClearUser.Click

        'GUI
        lstChangeLoginIdentity.Items.Clear()
        ' Undoes the lock placed when the first user was queued, so a different target domain can
        ' be chosen or reloaded.
        lstChangeLoginDomains.Enabled = True
        btnChangeLoginGetDomains.Enabled = True
        'clear label
        lblChangeLoginPreview.Text = ""

    End Sub

    '~~> Sub that will add user (or users) to a list which will then change its login ID
    Private Sub btnChangeUserAddUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeUserAddUser.Click

        ' A domain must be picked first, because each queued user is checked against it and the
        ' preview is built from it.
        If lstChangeLoginDomains.SelectedIndex = -1 Then

            MessageBox.Show("No Domain selected", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else

            For Each shtUser In lstBoxUserslist.SelectedItems
                If shtUser.remove(0, shtUser.IndexOf("@") + 1) = lstChangeLoginDomains.SelectedItem Then

                    ' A user already in the chosen domain would get an unchanged name, so that
                    ' user is skipped with a warning and not queued.
                    MessageBox.Show("User '" & shtUser & "' can't be from selected domain '" & lstChangeLoginDomains.SelectedItem & "'" & vbNewLine & vbNewLine & "This user will be ignored!", _
                                    "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else

                    'add selcted user to listbox with user for changing login 
                    lstChangeLoginIdentity.Items.Add(shtUser)
                    ' Locking the domain list and its reload button keeps every queued user tied
                    ' to the one domain Apply will read. The preview label shows only the last
                    ' queued user's new name.
                    lstChangeLoginDomains.Enabled = False
                    btnChangeLoginGetDomains.Enabled = False

                    'preview text 
                    lblChangeLoginPreview.Text = shtUser.Remove(shtUser.IndexOf("@"), shtUser.Length - shtUser.IndexOf("@")) & _
                    "@" & lstChangeLoginDomains.SelectedItem
                End If
            Next shtUser
        End If
    End Sub

    ''' <summary>
    ''' Renames every queued user to their own local part at the selected domain, then reloads the
    ''' main user list.
    ''' </summary>
    Private Sub btnChangeLoginApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeLoginApply.Click

        ' SelectedItem is compared as an Object. With no selection it is Nothing, which Visual
        ' Basic treats as equal to "", so the empty case is caught here too.
        If lstChangeLoginDomains.SelectedItem = "" Then

            MessageBox.Show("No Domain selected", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' An empty queue stops here, before any login or script is built.
        If lstChangeLoginIdentity.Items.Count = 0 Then

            MessageBox.Show("No user(s) added", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub

        Else

            'GUI
            DisableButtonsOnForm()
            lblStatus.Text = "Working!"
            Application.DoEvents()

            '~~> Connect to Office 365
            Office365Login()

            'add new login details for users 
            Dim tmpUsr As String
            For Each tmpUsr In lstChangeLoginIdentity.Items
                strOffice365Script += "set-msoluserprincipalname -UserPrincipalName """ + EscapePS(tmpUsr) + """ -NewUserPrincipalName """ + EscapePS(tmpUsr.Remove(tmpUsr.IndexOf("@"), tmpUsr.Length - tmpUsr.IndexOf("@"))) & "@" & EscapePS(CStr(lstChangeLoginDomains.SelectedItem)) & """" & vbNewLine
            Next

            '~~> Close script
            Office365CloseNOVBCRLF()

            'clear listbox
            btnChangeLoginClearUser_Click(sender, e)

            ' The queue has already been emptied at this point, so after a failure the users must
            ' be queued again to retry.
            Try
                'Change the logins
                RunScript(strOffice365Script)

                If shtErrorDetected > 0 Then

                    ErrorMessage(shtErrorDetected)

                End If

            Catch ex As Exception

                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

            'Reload users
            btnGetUsers_Click(sender, e)

            ' Buttons come back only after btnGetUsers_Click has reloaded the user list, so the
            ' list reflects the new names.
            EnableButtonsOnForm()
        End If
    End Sub

#End Region

#Region "Update user attributes "

    '~~> sub that will add users for user attributes changing
    Private Sub btnUpdateUserAddUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateUserAddUser.Click

        ' Every selected user is appended. Entries already in the list are not checked for.
        For Each shtUser In lstBoxUserslist.SelectedItems

            'add selected user to listbox with users for updating attributes
            lstUpdateUserIdentity.Items.Add(shtUser)
            ' Selecting the last added entry makes it the user whose details the Get Details
            ' button will fetch.
            lstUpdateUserIdentity.SelectedIndex = lstUpdateUserIdentity.Items.Count - 1

        Next shtUser

    End Sub

    '~~> Sub that register user details to after follow changes.
    Private Sub btnUpdateUserGetUserDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateUserGetUserDetails.Click

        ' At least one queued user is needed. Details are then read only for the selected entry,
        ' not for the whole queue.
        If lstUpdateUserIdentity.Items.Count < 1 Then
            MessageBox.Show("No User selected!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'GUI
        DisableButtonsOnForm()

        lblStatus.Text = "Working!"
        Application.DoEvents()

        '~~> Connect to Office 365
        Office365Login()

        ' SelectedItem is an Object, and assigning it to a String converts it implicitly.
        Dim CurrentUser As String = lstUpdateUserIdentity.SelectedItem

        strOffice365Script &= "$user = get-msoluser -userprincipalname """ & EscapePS(CurrentUser) & """" & vbNewLine
        ' Each property is printed on its own line, and $test stands in for a null value. This
        ' keeps one output item per property in a fixed order. The order must match the shtCounter
        ' positions below, from 0 for first name to 14 for usage location.
        strOffice365Script &= "$test = """"" & vbNewLine
        strOffice365Script &= "if ( $user.firstname -eq $null ) {$test} else {$user.firstname}" & vbNewLine
        strOffice365Script &= "if ( $user.lastname -eq $null ) {$test} else {$user.lastname}" & vbNewLine
        strOffice365Script &= "if ( $user.displayname -eq $null ) {$test} else {$user.displayname}" & vbNewLine
        strOffice365Script &= "if ( $user.title -eq $null ) {$test} else {$user.title}" & vbNewLine
        strOffice365Script &= "if ( $user.department -eq $null ) {$test} else {$user.department}" & vbNewLine
        strOffice365Script &= "if ( $user.office -eq $null ) {$test} else {$user.office}" & vbNewLine
        strOffice365Script &= "if ( $user.phonenumber -eq $null ) {$test} else {$user.phonenumber}" & vbNewLine
        strOffice365Script &= "if ( $user.mobilephone -eq $null ) {$test} else {$user.mobilephone}" & vbNewLine
        strOffice365Script &= "if ( $user.fax -eq $null ) {$test} else {$user.fax}" & vbNewLine
        strOffice365Script &= "if ( $user.streetaddress -eq $null ) {$test} else {$user.streetaddress}" & vbNewLine
        strOffice365Script &= "if ( $user.postalcode -eq $null ) {$test} else {$user.postalcode}" & vbNewLine
        strOffice365Script &= "if ( $user.city -eq $null ) {$test} else {$user.city}" & vbNewLine
        strOffice365Script &= "if ( $user.state -eq $null ) {$test} else {$user.state}" & vbNewLine
        strOffice365Script &= "if ( $user.country -eq $null ) {$test} else {$user.country}" & vbNewLine
        ' This last property line has no vbNewLine. The script is closed with Office365Close here
        ' rather than Office365CloseNOVBCRLF.
        strOffice365Script &= "if ( $user.usagelocation -eq $null ) {$test} else {$user.usagelocation}"


        '~~> Close script
        Office365Close()

        '~~> Output variable
        Dim strOutput As String = ""

        Try

            '~~> Get user details
            strOutput = RunScript(strOffice365Script)

            If shtErrorDetected < 1 Then

                '~~> Create new items and text
                Dim txtOutput As New TextBox
                Dim lstVariables As New ListBox

                txtOutput.Text = strOutput
                ' Line feeds are removed before splitting on carriage returns, so each output line
                ' becomes exactly one item. Blank items are kept on purpose, since an empty
                ' property must still take its slot. For "Ann" CR LF "" CR LF, the items are
                ' "Ann", "" and "".
                lstVariables.Items.AddRange((txtOutput.Text).Replace(ControlChars.Lf, "").Split(ControlChars.Cr))

                ' shtCounter maps each item's position to a field. Items past position 14 reach no
                ' field.
                Dim shtCounter As Int16 = 0
                '~~> Fill in the fields
                For Each strLstItem In lstVariables.Items

                    If shtCounter = 0 Then
                        txtUpdateUserFirstName.Text = strLstItem
                    End If
                    If shtCounter = 1 Then
                        txtUpdateUserLastName.Text = strLstItem
                    End If
                    If shtCounter = 2 Then
                        txtUpdateUserDisplayName.Text = strLstItem
                    End If
                    If shtCounter = 3 Then
                        txtUpdateUserTitle.Text = strLstItem
                    End If
                    If shtCounter = 4 Then
                        txtUpdateUserDepartment.Text = strLstItem
                    End If
                    If shtCounter = 5 Then
                        txtUpdateUserOffice.Text = strLstItem
                    End If
                    If shtCounter = 6 Then
                        txtUpdateUserPhoneNumber.Text = strLstItem
                    End If
                    If shtCounter = 7 Then
                        txtUpdateUserMobileNumber.Text = strLstItem
                    End If
                    If shtCounter = 8 Then
                        txtUpdateUserFax.Text = strLstItem
                    End If
                    If shtCounter = 9 Then
                        txtUpdateUserStreetAddress.Text = strLstItem
                    End If
                    If shtCounter = 10 Then
                        txtUpdateUserPostalCode.Text = strLstItem
                    End If
                    If shtCounter = 11 Then
                        txtUpdateUserCity.Text = strLstItem
                    End If
                    If shtCounter = 12 Then
                        txtUpdateUserState.Text = strLstItem
                    End If
                    If shtCounter = 13 Then
                        ' Country is only written when the value is not blank, so an empty result
                        ' leaves the combo box text as it was.
                        If strLstItem.trim <> "" Then
                            cmbUpdateUserCountry.Text = strLstItem
                        End If
                    End If
                    If shtCounter = 14 Then
                        ' The usage location is trimmed and uppercased, then looked up in column 1
                        ' of strLanden rows 0 to 245. A match at row N selects item N of
                        ' cmbUpdateUserLocation, so the combo items must follow the same row
                        ' order. With no match, the current selection stays.
                        If strLstItem <> "" Then
                            Dim shtNR As Int16 = 0
                            For shtNR = 0 To 245
                                If strLanden(shtNR, 1) = strLstItem.ToString.Trim.ToUpper Then
                                    cmbUpdateUserLocation.SelectedIndex = shtNR
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' The counter advances for every item, blanks included, which keeps later
                    ' values aligned with their fields.
                    shtCounter += 1

                Next strLstItem

                '~~> Clear and dispose items
                txtOutput.Text = ""
                lstVariables.Items.Clear()
                txtOutput.Dispose()
                lstVariables.Dispose()

            Else

                ErrorMessage(shtErrorDetected)

            End If

        Catch ex As Exception

            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ' removecheck runs after the fields are filled, whether the run succeeded, reported an
        ' error or threw.
        removecheck()

        lblStatus.Text = "Ready"

        EnableButtonsOnForm()

    End Sub

#End Region

#Region " Script helpers "

    '~~> Escape a value for use inside a double-quoted PowerShell string
    Private Function EscapePS(ByVal strValue As String) As String

        ' Nothing becomes an empty string, so the concatenated script gets "" instead of failing
        ' on Replace.
        If strValue Is Nothing Then Return ""

        ' Backticks are doubled first. Otherwise the backticks inserted for $ and quotes would be
        ' doubled again. For a$"b the result is a`$`"b. The three typographic double quotes are
        ' escaped too, because PowerShell also treats them as string delimiters.
        Return strValue.Replace("`", "``").Replace("$", "`$").Replace("""", "`""") _
            .Replace(ChrW(8220), "`" & ChrW(8220)).Replace(ChrW(8221), "`" & ChrW(8221)).Replace(ChrW(8222), "`" & ChrW(8222))

    End Function

#End Region

End Class
