#Region "Imports"

Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Security.Permissions
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Management.Automation


#End Region

Partial Public Class Main
    Inherits System.Windows.Forms.Form


#Region "Microsoft Folders"
    ''' <summary>
    ''' Fills lstFoldersUser with the user-created folders plus Inbox, Calendar and Contacts of the
    ''' given mailbox.
    ''' </summary>
    Private Sub btnFoldersGetFoldersUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersGetFoldersUser.Click
        'See if a user has been added to the useridentity to get the folders from
        If txtFoldersIdentity.Text.Trim = "" Then
            MessageBox.Show("No User added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Set the status to working and disable the buttons
        DisableButtonsOnForm()

        'Use status bar to show action
        lblStatus.Text = "Working!"
        ' The script runs on the UI thread inside this handler, so the status text is painted only
        ' if pending messages are processed first.
        Application.DoEvents()

        Office365SmallLogin()

        'Add the lines to the script to connect to the server
        strOffice365Script = strOffice365Script & "Get-MailboxFolderStatistics -identity " & QuoteScriptValue(txtFoldersIdentity.Text) & "  | where { ($_.FolderType -like ""User Created"") -or ($_.FolderType -like ""Inbox"") -or ($_.FolderType -like ""Calendar"") -or ($_.FolderType -like ""Contacts"") } | Select FolderPath"

        'Close the connection
        Office365Close()


        Dim strReturnFolders As String = ""   'Here we will store the folders

        Try
            'First clear the listboxdisplaykeydescription, in case there where items present
            lstFoldersUser.Items.Clear()

            'Execute the script
            strReturnFolders = RunScript(strOffice365Script)

            'Check for no errors
            If shtErrorDetected < 1 Then

                'Output folders, to a text box
                Dim txtOutputUsersList As New TextBox
                Dim LstBoxFoldersList As New ListBox

                txtOutputUsersList.Text = strReturnFolders

                ' Passing vbNewLine where a Char is expected uses only its first character, the
                ' carriage return. Each piece therefore keeps a leading line feed, which the Trim
                ' calls below remove.
                LstBoxFoldersList.Items.AddRange(txtOutputUsersList.Text.Split(vbNewLine))

                'Loop the data
                For Each item In LstBoxFoldersList.Items
                    'Check if the string is empty or add that it in the listbox
                    If item.ToString.Trim <> "" And Not item.ToString.Trim.StartsWith("---") And item.ToString.Trim.ToLower <> "folderpath" Then
                        ' FolderPath comes back with "/" separators. The backslash form is what
                        ' gets joined after ":" in the permission commands, e.g. "/Inbox/Projects"
                        ' becomes "\Inbox\Projects" and the identity becomes
                        ' mailbox:\Inbox\Projects. The "----" and "FolderPath" lines above are the
                        ' table underline and header.
                        lstFoldersUser.Items.Add(item.ToString.Trim.Replace("/", "\"))
                    End If
                Next

                txtOutputUsersList.Text = ""
                LstBoxFoldersList.Items.Clear()

                txtOutputUsersList.Dispose()
                LstBoxFoldersList.Dispose()

            Else
                'Error detected, show error

                ErrorMessage(shtErrorDetected)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Reset the status bar
        lblStatus.Text = "Ready"

        'Enable the buttons again
        EnableButtonsOnForm()

    End Sub

    ''' <summary>
    ''' Writes the permissions of every selected folder to txtFoldersOutput, with each folder's
    ''' block ending in "&lt;---&gt;". The trustee list below is filled from the first block only.
    ''' </summary>
    Private Sub btnFoldersGetFolderPermission_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersGetFolderPermission.Click

        'See if a user has been added to the useridentity to get the folders from
        If txtFoldersIdentity.Text.Trim = "" Then
            MessageBox.Show("No User added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'See if a folder has been selected
        If lstFoldersUser.SelectedItem = "" Then
            MessageBox.Show("No Mailbox Folder selected", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Set the status to working and disable the buttons
        DisableButtonsOnForm()

        'Use status bar to show action
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()

        'Add the lines to the script to connect to the server

        'Loop the selected folders
        For Each FolderItem In lstFoldersUser.SelectedItems
            'Add the lines to the script
            strOffice365Script = strOffice365Script + "echo " & QuoteScriptValue("Folder: " & FolderItem) + vbNewLine
            'Add echo of devider when not last item
            If FolderItem <> lstFoldersUser.SelectedItem Then
                strOffice365Script = strOffice365Script + "echo ""-----""" + vbNewLine
            End If

            'Le'ts add the script
            strOffice365Script = strOffice365Script + "Get-MailboxFolderPermission -Identity " & QuoteScriptValue(txtFoldersIdentity.Text & ":" & FolderItem) & " | select User,AccessRights" + vbNewLine

            'Add devider
            strOffice365Script = strOffice365Script + "echo ""<--->""" + vbNewLine
        Next

        'Close the connection
        Office365CloseNOVBCRLF()


        Dim strReturnFolders As String = ""   'Here we will store the folders

        'Clear textbox and permissions
        txtFoldersOutput.Text = ""
        lstFoldersUsersFolder.Items.Clear()

        Try
            'Execute the script
            strReturnFolders = RunScript(strOffice365Script)

            'Check for no errors
            If shtErrorDetected < 1 Then

                'Output folders, to a text box
                Dim txtOutputUsersList As New TextBox
                Dim LstBoxFoldersList As New ListBox

                txtOutputUsersList.Text = strReturnFolders

                LstBoxFoldersList.Items.AddRange(txtOutputUsersList.Text.Split(vbNewLine))

                'Loop the data
                For Each item In LstBoxFoldersList.Items
                    'Check if the string is empty or add that it in the textbox
                    If item.ToString.Trim <> "" Then
                        ' Every non-blank line, including headers and separator echoes, goes to
                        ' the text box; only the list below is filtered.
                        txtFoldersOutput.Text = txtFoldersOutput.Text & item.ToString & vbNewLine
                    End If
                Next

                'Check for the devider, to know when the current service has ended and new service starts
                For Each item In LstBoxFoldersList.Items
                    'Ckeck if we fount the devider
                    If item.ToString.Trim.StartsWith("<--->") Then
                        'Devider was found, exit the loop
                        Exit For
                    End If

                    'Check if the string is empty or add that it in the listbox
                    If item.ToString.Trim <> "" And Not item.ToString.Trim.StartsWith("---") And Not item.ToString.Trim.ToLower.StartsWith("user") And Not item.ToString.Trim.ToLower.StartsWith("folder") Then
                        ' Only lines before the first "<--->" reach here, so this list shows the
                        ' trustees of the first selected folder only. The first 40 characters are
                        ' taken as the User column; a shorter line throws and is reported by the
                        ' Catch below.
                        lstFoldersUsersFolder.Items.Add(item.ToString.TrimStart(ControlChars.Lf).Substring(0, 40))
                    End If
                Next

                txtOutputUsersList.Text = ""
                LstBoxFoldersList.Items.Clear()

                txtOutputUsersList.Dispose()
                LstBoxFoldersList.Dispose()

            Else
                'Error detected, show error

                ErrorMessage(shtErrorDetected)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Reset the status bar
        lblStatus.Text = "Ready"

        'Enable the buttons again
        EnableButtonsOnForm()
    End Sub


    Private Sub btnFoldersClearTrustee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersClearTrustee.Click

        lstFoldersTrustee.Items.Clear()


    End Sub

    Private Sub btnFoldersApplyPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersApplyPermissions.Click

        'See if a user has been added to the useridentity to add the permisison to
        If txtFoldersIdentity.Text.Trim = "" Then
            MessageBox.Show("No User added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'See if a folder has been selected
        If lstFoldersUser.SelectedItem = "" Then
            MessageBox.Show("No Mailbox Folder selected", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'See if a trustee has been selected
        If lstFoldersTrustee.Items.Count < 1 Then
            MessageBox.Show("No Trustee(s) added!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'See if more than 1 folder has been selected
        If lstFoldersUser.SelectedItems.Count > 1 Then
            ' Every trustee change applies to every selected folder, so confirmation is asked when
            ' more than one folder is selected.
            If MessageBox.Show("You have selected more than 1 Mailbox Folder, Are you sure all Folders must be updated?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        'Set the status to working and disable the buttons
        DisableButtonsOnForm()

        'Use status bar to show action
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()

        'Set the user into a string
        Dim strFolderShare As String = txtFoldersIdentity.Text


        ' One command is added per selected folder per trustee, e.g. 2 folders and 3 trustees give
        ' 6 lines. Only the checked radio button adds commands; with none checked, only the login
        ' and close lines run.
        If rdoFoldersGrant.Checked Then

            'Loop the selected folders and users
            For Each FolderItem In lstFoldersUser.SelectedItems
                'Loop the trustees
                For Each TrusteeItem In lstFoldersTrustee.Items
                    'Add the lines to the script
                    strOffice365Script = strOffice365Script + "Add-MailboxfolderPermission -Identity " & QuoteScriptValue(strFolderShare & ":" & FolderItem) & " -User " & QuoteScriptValue(TrusteeItem) & " -AccessRights " & cmbFoldersAccessRights.SelectedItem + vbNewLine
                Next
            Next
        End If

        If rdoFoldersChange.Checked Then
            'Loop the selected folders and users
            For Each FolderItem In lstFoldersUser.SelectedItems
                'Loop the trustees
                For Each TrusteeItem In lstFoldersTrustee.Items
                    'Add the lines to the script
                    strOffice365Script = strOffice365Script + "Set-MailboxfolderPermission -Identity " & QuoteScriptValue(strFolderShare & ":" & FolderItem) & " -User " & QuoteScriptValue(TrusteeItem) & " -AccessRights " & cmbFoldersAccessRights.SelectedItem + vbNewLine
                Next
            Next
        End If

        If rdoFoldersRemove.Checked Then
            'Loop the selected folders and users
            For Each FolderItem In lstFoldersUser.SelectedItems
                'Loop the trustees
                For Each TrusteeItem In lstFoldersTrustee.Items
                    'Add the lines to the script
                    strOffice365Script = strOffice365Script + "Remove-MailboxfolderPermission -Identity " & QuoteScriptValue(strFolderShare & ":" & FolderItem) & " -User " & QuoteScriptValue(TrusteeItem) & " -Confirm:$false" + vbNewLine
                Next
            Next
        End If

        'Close the connection
        Office365CloseNOVBCRLF()

        Try
            ' The returned text is not used; only shtErrorDetected decides whether an error is
            ' shown.
            RunScript(strOffice365Script)  'Run ths script and see if there where no errors

            'Check for no errors
            If shtErrorDetected > 0 Then
                'Output error
                ErrorMessage(shtErrorDetected)
            End If


        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Get the permisions again
        btnFoldersGetFolderPermission_Click(sender, e)


    End Sub

    Private Sub btnFoldersAddToIdentityTrustees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoldersAddToIdentityTrustees.Click

        If lstFoldersUsersFolder.SelectedItem <> "" Then
            ' Trustees are stored lower-cased and trimmed, taken from the 40-character User column
            ' of the permission list.
            lstFoldersTrustee.Items.Add(lstFoldersUsersFolder.SelectedItem.ToString.ToLower.Trim)
        End If


    End Sub

    'Quote a value for the script, so its content is passed as plain text
    Private Function QuoteScriptValue(ByVal value As Object) As String
        ' Wraps the value in single quotes so the script reads it as literal text, with no
        ' variable or backtick expansion. Every embedded quote is doubled, including the
        ' typographic quotes U+2018 to U+201B, which the shell also treats as single quotes. For
        ' example it's becomes 'it''s'.
        Return "'" & Regex.Replace(CStr(value), "['" & ChrW(&H2018) & ChrW(&H2019) & ChrW(&H201A) & ChrW(&H201B) & "]", "$0$0") & "'"
    End Function


#End Region


#Region "Reports"

    Private Sub btnReportSaveAlias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportSaveAlias.Click, btnReportViewAlias.Click

        ' Both alias buttons share this handler, so viewing also asks for a file name. An empty
        ' name stops here and no script runs. The report is written only to the CSV file;
        ' txtReportsOutput stays empty.
        Dim strFilename As String = SaveEenBestand("", "Save Aliases Report", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", True)

        If strFilename.Trim = "" Then
            'Nothing we will just leave it, but if we do want a return value just code here some code part
        Else
            'Set the status to working and disable the buttons
            DisableButtonsOnForm()

            'Use status bar to show action
            lblStatus.Text = "Working!"
            Application.DoEvents()

            Office365SmallLogin()

            'Add the lines to the script to connect to the server
            strOffice365Script = strOffice365Script & "Get-Mailbox -RecipientType usermailbox | select name, @{name=""count"";expression={[array]($_.EmailAddresses).Count}},EmailAddresses | export-csv -NoTypeInformation " & QuoteScriptValue(strFilename)

            'Close the connection
            Office365Close()


            Dim strReturnUsers As String = ""   'Here we will store the users

            Try
                'Clear text box output
                txtReportsOutput.Text = ""

                'Execute the script
                strReturnUsers = RunScript(strOffice365Script)

                'Check for no errors
                If shtErrorDetected > 0 Then
                    'Output error
                    ErrorMessage(shtErrorDetected)
                End If


            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            'Reset the status bar
            lblStatus.Text = "Ready"

            'Enable the buttons again
            EnableButtonsOnForm()

        End If

    End Sub

    ''' <summary>
    ''' Shared by the view and save buttons. The full mailbox list is fetched first, and bu.Tag
    ''' below decides what happens to it.
    ''' </summary>
    Private Sub btnReportViewMailboxSizes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportViewMailboxSizes.Click, btnReportSaveMailboxSizes.Click

        'Set the status to working and disable the buttons
        DisableButtonsOnForm()

        'Use status bar to show action
        lblStatus.Text = "Working!"
        Application.DoEvents()

        Office365SmallLogin()

        'Add the lines to the script to connect to the server
        strOffice365Script += "Get-Mailbox -Resultsize Unlimited | Get-MailboxStatistics | Select-Object DisplayName,TotalItemSize"

        'Close the connection
        Office365Close()

        Dim strReturnMailboxsizes As String = ""   'Here we will store the retrieved settings

        Try
            'Clear text box output
            txtReportsOutput.Text = ""

            'Execute the script
            strReturnMailboxsizes = RunScript(strOffice365Script)

            'Check for no errors
            If shtErrorDetected < 1 Then

                'Output mailbox sizes, to a text box
                Dim txtOutputMailboxsizeList As New TextBox
                Dim LstBoxMailboxsizeList As New ListBox

                txtOutputMailboxsizeList.Text = strReturnMailboxsizes

                LstBoxMailboxsizeList.Items.AddRange(txtOutputMailboxsizeList.Text.Split(vbNewLine))

                'See what button has been pressed and export based on the selection made by the user
                Dim bu As Button = DirectCast(sender, Button)


                ' Tag selects the action: 1 shows the sizes and 2 saves them. The script has
                ' already run by now, so any other Tag value discards the output.
                Select Case CInt(bu.Tag)
                    Case 1
                        'View the list of mailbox sizes

                        'Loop the data
                        For Each item In LstBoxMailboxsizeList.Items
                            txtReportsOutput.Text = txtReportsOutput.Text & item.ToString & vbNewLine
                        Next

                    Case 2
                        'Saves the output, ask for location and filename to save as text file
                        Try
                            ' If the save dialog yields no path, the StreamWriter constructor
                            ' throws and the inner Catch reports it as a failed write.
                            Using sw As New StreamWriter(SaveEenBestand("", "Save Mailboxsizes Report", "Tekstfiles (*.txt)|*.txt|All files (*.*)|*.*", True))
                                With sw
                                    For Each item In LstBoxMailboxsizeList.Items
                                        .WriteLine(item.ToString.Trim)
                                    Next
                                End With
                            End Using
                        Catch ex As Exception
                            MessageBox.Show("Writing of userslist file failed!!!" & Environment.NewLine & ex.Message, "Error!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                End Select

                bu = Nothing     'Remove button object

                txtOutputMailboxsizeList.Text = ""
                LstBoxMailboxsizeList.Items.Clear()

                txtOutputMailboxsizeList.Dispose()
                LstBoxMailboxsizeList.Dispose()

            Else
                'Error detected, show error

                ErrorMessage(shtErrorDetected)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Reset the status bar
        lblStatus.Text = "Ready"

        'Enable the buttons again
        EnableButtonsOnForm()


    End Sub


    '---Message Tracking
    Private Sub btnReportMessageTrackAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportMessageTrackAdd.Click
        ' With nothing selected, SelectedItem is Nothing and the text box becomes empty.
        txtReportMessageTrackIdentity.Text = lstBoxUserslist.SelectedItem

    End Sub

    Private Sub btnApplyMessageTracking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyMessageTracking.Click

        'See if an identity has been added
        If txtReportMessageTrackIdentity.Text <> "" Then
            'Check if the StartDate is not after the EndDate
            If (ReportsMessageDateFrom.Value.Date > ReportsMessageDateTo.Value.Date) Then
                MessageBox.Show("StartDate can't be after EndDate!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '--We need to extend one day to get the report up to the last second.
            ' The dates are passed without a time, so the end date is the day after To: the To day
            ' is covered up to its last second.
            Dim datMessageTraceEnd As Date = ReportsMessageDateTo.Value.AddDays(1)
            If (ReportsMessageDateFrom.Value.Date = ReportsMessageDateTo.Value.Date) Then
                ' With equal dates the To picker also moves one day on. It keeps the new value, so
                ' a later run covers both days.
                ReportsMessageDateTo.Value = ReportsMessageDateTo.Value.AddDays(1)
            End If

            'Set the status to working and disable the buttons
            DisableButtonsOnForm()

            'Use status bar to show action
            lblStatus.Text = "Working!"
            Application.DoEvents()

            Office365SmallLogin()

            'Add the lines to the script to connect to the server
            If rdoMailSendFrom.Checked Then
                'Sender selected
                strOffice365Script = strOffice365Script & "Get-MessageTrace -senderaddress " & QuoteScriptValue(txtReportMessageTrackIdentity.Text) & " -startdate " & ReportsMessageDateFrom.Value.Month & "/" & ReportsMessageDateFrom.Value.Day & "/" & ReportsMessageDateFrom.Value.Year & " -enddate " & datMessageTraceEnd.Month & "/" & datMessageTraceEnd.Day & "/" & datMessageTraceEnd.Year & " | fl"
            End If

            ' The two checks are independent; with neither radio button checked, no trace command
            ' is added.
            If rdoMailSendTo.Checked Then
                'Recipient selected
                strOffice365Script = strOffice365Script & "Get-MessageTrace -recipientaddress " & QuoteScriptValue(txtReportMessageTrackIdentity.Text) & " -startdate " & ReportsMessageDateFrom.Value.Month & "/" & ReportsMessageDateFrom.Value.Day & "/" & ReportsMessageDateFrom.Value.Year & " -enddate " & datMessageTraceEnd.Month & "/" & datMessageTraceEnd.Day & "/" & datMessageTraceEnd.Year & " | fl"
            End If

            'Close the connection
            Office365Close()


            Dim strReturnMessageTrace As String = ""   'Here we will store the messagetrace

            Try
                'Clear text box output
                txtMessageTrackingReportsOutput.Text = ""

                'Execute the script
                strReturnMessageTrace = RunScript(strOffice365Script)

                'Check for no errors
                If shtErrorDetected < 1 Then

                    'Output message trace, to a text box
                    Dim txtOutputMessageTrace As New TextBox
                    Dim LstBoxMessageTrace As New ListBox

                    txtOutputMessageTrace.Text = strReturnMessageTrace

                    LstBoxMessageTrace.Items.AddRange(txtOutputMessageTrace.Text.Split(vbNewLine))

                    txtMessageTrackingReportsOutput.Text = FilterListboxFunctie(LstBoxMessageTrace, "message trace")

                    txtOutputMessageTrace.Text = ""
                    LstBoxMessageTrace.Items.Clear()

                    txtOutputMessageTrace.Dispose()
                    LstBoxMessageTrace.Dispose()

                Else
                    'Error detected, show error

                    ErrorMessage(shtErrorDetected)

                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            'Reset the status bar
            lblStatus.Text = "Ready"

            'Enable the buttons again
            EnableButtonsOnForm()
        End If

    End Sub

    Private Sub ReportsMessageDateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportsMessageDateFrom.ValueChanged

        Dim DatumBegin As Date = CDate(ReportsMessageDateFrom.Value.ToShortDateString)
        Dim DatumEnd As DateTime = CDate(Now.ToShortDateString)

        ' ToShortDateString drops the time, so DateDiff counts calendar days; a From date 15 days
        ' before today triggers the warning. The check only warns and never changes the date.
        If (DateDiff(DateInterval.Day, DatumBegin, DatumEnd)) > 14 Then
            MessageBox.Show("Date difference more than 2 weeks to the current Date can give no results!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            'Nothing we will just leave it, but if we do want a return value just code here some code part
        End If


    End Sub


#End Region



End Class
