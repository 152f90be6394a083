' Sets up the main form, builds PowerShell scripts that open and close an Exchange Online session,
' runs such scripts in a local runspace, and turns the outcome into messages or reflowed text. The
' login helpers overwrite the shared strOffice365Script, callers append their commands, and a
' close helper appends session removal before the text goes to RunScript. RunScript returns the
' output as one string and records failures in shtErrorDetected, strError and strErrorLast, which
' ErrorMessage later reads to pick a dialog. FilterListboxFunctie joins listbox lines of the form
' "name : value" into one string.
Imports System.Security.AccessControl
Imports System.Net.Mail
Imports System.Reflection
Imports Microsoft.Office.Interop

Partial Public Class Main

    '-----------------------------------------------------------------------------------------------------------------------------
    '                                             Exchange Import Export
    '-----------------------------------------------------------------------------------------------------------------------------
    Private WithEvents btnClearRunScript As System.Windows.Forms.Button

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Text = My.Application.Info.ProductName & " V" & My.Application.Info.Version.ToString & " Beta"
        MyStringBuilder = New System.Text.StringBuilder
        ' ReDim takes upper bounds, so strLanden gets rows 0 to 245 and both user arrays get rows
        ' 0 to 50, and the loops below rely on exactly these bounds.
        shtUsersMaxAantalSave = 50
        ReDim strLanden(245, 1)
        ReDim strUsersAndPass(shtUsersMaxAantalSave, 1)
        ReDim ArrayDim2(shtUsersMaxAantalSave, 1)

        '-----------------------------------------------------------------------------------------------------------------------------
        '                                             Initialize User Tab
        '-----------------------------------------------------------------------------------------------------------------------------
        'Read country's into array
        Landen()
        'Add country's to listbox
        Dim i As Short
        ' Reads column 0 of every row of strLanden, so Landen() has to run before it; the same
        ' list fills both the location box and the country box.
        For i = 0 To 245
            cmbUpdateUserLocation.Items.Add(strLanden(i, 0))
            cmbUpdateUserCountry.Items.Add(strLanden(i, 0))
        Next

        ' strUsersAndPass is read right after this call, so LoadIniFile must stay ahead of the
        ' loop.
        LoadIniFile()
        'Add Users to the combobox

        Dim j As Short
        ' Blank rows are skipped, and shtUsersCounter ends as the last filled index plus one: with
        ' only rows 0 and 3 filled, two names are added but the counter becomes 4.
        For j = 0 To shtUsersMaxAantalSave
            If Not strUsersAndPass(j, 0) = "" Then
                cmbUserName.Items.Add(strUsersAndPass(j, 0))
                shtUsersCounter = j + 1
            End If
        Next

        cmbFoldersAccessRights.SelectedItem = "PublishingEditor"
    End Sub

    Private Sub Office365Login()
        ' Assigns rather than appends, so any earlier script text is discarded. The password and
        ' user name pass through QuotePowerShell so quotes inside them cannot end the literal, and
        ' the text ends with a line break so commands can be appended directly.
        strOffice365Script = "$SecureOffice365Password = ConvertTo-SecureString -AsPlainText " & QuotePowerShell(txtPass.Text) & " -Force" & vbCrLf & _
                            "$Office365Credentials  = New-Object System.Management.Automation.PSCredential " & QuotePowerShell(cmbUserName.Text) & ", $SecureOffice365Password" & vbCrLf & _
                            "$Session = New-PSSession -ConfigurationName Microsoft.Exchange -ConnectionUri https://ps.outlook.com/powershell -Credential $Office365credentials -Authentication Basic –AllowRedirection" & vbCrLf & _
                            "Import-PSSession $Session -AllowClobber | Out-Null" & vbCrLf & _
                            "Import-Module MSOnline" & vbCrLf & _
                            "Connect-MsolService -Credential $Office365Credentials" & vbCrLf
    End Sub

    'For updating the userloginname
    Private Sub Office365SmallLogin()
        ' Same as Office365Login but stops after importing the Exchange session, without loading
        ' MSOnline or calling Connect-MsolService.
        strOffice365Script = "$SecureOffice365Password = ConvertTo-SecureString -AsPlainText " & QuotePowerShell(txtPass.Text) & " -Force" & vbCrLf & _
                            "$Office365Credentials  = New-Object System.Management.Automation.PSCredential " & QuotePowerShell(cmbUserName.Text) & ", $SecureOffice365Password" & vbCrLf & _
                            "$Session = New-PSSession -ConfigurationName Microsoft.Exchange -ConnectionUri https://ps.outlook.com/powershell -Credential $Office365credentials -Authentication Basic –AllowRedirection" & vbCrLf & _
                            "Import-PSSession $Session -AllowClobber | Out-Null" & vbCrLf
    End Sub

    'Wraps a value in a PowerShell single-quoted literal
    Private Shared Function QuotePowerShell(ByVal strValue As String) As String
        Dim sbQuoted As New System.Text.StringBuilder("'")
        For Each ch As Char In If(strValue, "")
            ' PowerShell treats the straight quote and these curly single quotes alike as
            ' delimiters of a single-quoted string, so each one is doubled to stand for itself.
            ' For example, O'Brien becomes 'O''Brien', and Nothing or an empty string gives ''.
            If "'‘’‚‛".IndexOf(ch) >= 0 Then sbQuoted.Append(ch)
            sbQuoted.Append(ch)
        Next
        Return sbQuoted.Append("'").ToString()
    End Function

    Private Sub Office365Close()
        ' Puts a line break before the session removal for scripts whose last command has no
        ' trailing newline; Office365CloseNOVBCRLF appends the same command without it.
        strOffice365Script = strOffice365Script & vbCrLf & _
                             "Get-PSSession | Remove-PSSession"

    End Sub

    Private Sub Office365CloseNOVBCRLF()
        strOffice365Script = strOffice365Script & "Get-PSSession | Remove-PSSession"

    End Sub

    Private Sub QuitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The debug window is closed together with the main form.
        debug.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub ViewHelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.Click
        Help.Show()
    End Sub

    Private Sub DebugToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DebugToolStripMenuItem.Click
        debug.Show()
    End Sub

    ''' <summary>
    ''' Each call opens a new runspace and closes it in Finally, so variables and sessions do not
    ''' carry over between calls. shtErrorDetected is reset first so that a code from an earlier run
    ''' is not reported again.
    ''' </summary>
    Private Function RunScript(ByVal scriptText As String) As String
        ' execute the script
        shtErrorDetected = 0

        Dim results As Collections.ObjectModel.Collection(Of Management.Automation.PSObject)
        Dim result As Management.Automation.PSObject
        ' create Powershell runspace
        Dim runspace As Management.Automation.Runspaces.Runspace = Management.Automation.Runspaces.RunspaceFactory.CreateRunspace()

        ' open it
        runspace.Open()

        ' create a pipeline and feed it the script text
        Dim pipeline As Management.Automation.Runspaces.Pipeline = runspace.CreatePipeline()

        pipeline.Commands.AddScript(scriptText)

        ' add an extra command to transform the script output objects into nicely formatted strings
        ' remove this line to get the actual objects that the script returns.
        pipeline.Commands.Add("Out-String")

        Try
            ' Exceptions of other types are not caught here and reach the caller after the
            ' runspace has been closed.
            results = pipeline.Invoke()

            ' convert the script result into a single string
            MyStringBuilder.Length = 0
            For Each result In results
                MyStringBuilder.AppendLine(result.ToString())
            Next
            RunScript = MyStringBuilder.ToString()

        Catch ex As Management.Automation.CommandNotFoundException
            ' The first three exception types derive from RuntimeException, so their Catch blocks
            ' must stay above its block or codes 1 to 3 would never be set. Every failing path
            ' returns an empty string.
            Dim positionMessage As String = ex.ErrorRecord.InvocationInfo.PositionMessage
            strError = strError & ex.Message & " : " & positionMessage & vbCrLf
            debug.txtDebug.AppendText(ex.Message & " : " & positionMessage & vbCrLf)
            shtErrorDetected = 1
            RunScript = ""
        Catch ex As Management.Automation.ParameterBindingException
            Dim positionMessage As String = ex.ErrorRecord.InvocationInfo.PositionMessage
            strError = strError & ex.Message & " : " & positionMessage & vbCrLf
            debug.txtDebug.AppendText(ex.Message & " : " & positionMessage & vbCrLf)
            shtErrorDetected = 2
            RunScript = ""
        Catch ex As Management.Automation.CmdletInvocationException
            Dim positionMessage As String = ex.ErrorRecord.InvocationInfo.PositionMessage
            strError = strError & ex.Message & " : " & positionMessage & vbCrLf
            debug.txtDebug.AppendText(ex.Message & " : " & positionMessage & vbCrLf)
            shtErrorDetected = 3
            RunScript = ""
        Catch ex As Management.Automation.RuntimeException
            Dim positionMessage As String = ex.ErrorRecord.InvocationInfo.PositionMessage
            ' Only this branch sets strErrorLast, which ErrorMessage shows for code 99, while
            ' strError keeps growing across all failures.
            strErrorLast = ex.Message & " : " & positionMessage & vbCrLf
            strError = strError & ex.Message & " : " & positionMessage & vbCrLf
            debug.txtDebug.AppendText(ex.Message & " : " & positionMessage & vbCrLf)
            shtErrorDetected = 99
            RunScript = ""
        Finally
            'close the runspace
            runspace.Close()
        End Try


    End Function


    ''' <summary>
    ''' Expects a code set by RunScript; 0 or any unlisted value shows nothing. Codes 2 and 3 first
    ''' check for a blank user name or password, which leads to a firmer message.
    ''' </summary>
    Private Sub ErrorMessage(ByVal shtError As Short)

        Select Case shtError
            Case 1
                MessageBox.Show("A Powershell cmdlet is not reconized" & vbCrLf & "Is the Microsoft Online Services Module for Windows PowerShell installed?" & vbCrLf & vbCrLf & "For instructions go to Help - View Help!" & vbCrLf & vbCrLf & "For more details go to Menu - Debug!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 2
                If cmbUserName.Text.Trim = "" Or txtPass.Text.Trim = "" Then
                    MessageBox.Show("Admin Username or Admin Password incorrect!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Maybe Admin Username or Admin Password incorrect?" & vbCrLf & vbCrLf & "For more details go to Menu - Debug!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case 3
                If cmbUserName.Text.Trim = "" Or txtPass.Text.Trim = "" Then
                    MessageBox.Show("Admin Username or Admin Password incorrect!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Maybe Execution of Scripts on this system is disabled?" & vbCrLf & "Please set-ExecutionPolicy to unrestricted." & vbCrLf & vbCrLf & "For instructions go to Help - View Help!" & vbCrLf & vbCrLf & "For more details go to Menu - Debug!", "error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case 99
                MessageBox.Show(String.Format("Error in script : {0}", strErrorLast), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Returns an empty string when the list holds no non-blank items.
    ''' </summary>
    Private Function FilterListboxFunctie(ByRef lstRefBox As ListBox, Optional ByVal strStartstring As String = "komnooitvoor") As String
        Dim blnGevonden As Boolean
        Dim intLength As Short
        blnGevonden = False
        intLength = 0

        FilterListboxFunctie = ""

        For Each item In lstRefBox.Items
            ' Items that are empty or whitespace only are skipped entirely.
            If Not item.ToString.Trim = "" Then
                If blnGevonden = False Then
                    ' A colon at position 0 or 1 does not count. Until a later colon is found,
                    ' items are copied unchanged, each followed by a line break.
                    If item.ToString.ToLower.IndexOf(":") > 1 Then
                        blnGevonden = True
                        ' The column of the first colon is kept and used to recognise the start of
                        ' each later entry.
                        intLength = item.ToString.ToLower.IndexOf(":")
                        FilterListboxFunctie = FilterListboxFunctie & item.ToString.TrimStart
                    Else
                        FilterListboxFunctie = FilterListboxFunctie & item.ToString & vbCrLf
                    End If

                Else
                    'Hier blnGevonden = true
                    If item.ToString.TrimStart.ToLower.StartsWith(strStartstring) Then
                        FilterListboxFunctie = FilterListboxFunctie & vbCrLf & "----------------------------------------------------------------------"
                    End If
                    ' Only items whose colon sits in the stored column start a new line, and the
                    ' rest are joined to the line before. With "Name  : Bob", "Alias : bob" and "
                    ' more", both colons are at 6, so "Alias : bob" starts a new line, while "
                    ' more" has no colon (-1) and gives "Alias : bobmore".
                    If item.ToString.ToLower.IndexOf(":") = intLength Then
                        FilterListboxFunctie = FilterListboxFunctie & vbCrLf
                    End If
                    FilterListboxFunctie = FilterListboxFunctie & item.ToString.TrimStart
                End If
            End If

        Next

    End Function


End Class
