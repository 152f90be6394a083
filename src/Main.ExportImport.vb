' Moves Office 365 user and contact data between CSV files and the tenant by building PowerShell
' script text and running it. A typical handler lets the user pick a file and disables the form's
' buttons. It then appends commands to strOffice365Script between Office365SmallLogin and
' Office365Close, passes the text to RunScript, and checks shtErrorDetected afterwards.
' Intermediate CSV files go in a temp folder under local application data; CsvNaarExcel parses
' them into the shared grids, and TweeDimensionaalArrayToCSV writes a grid back out. Update
' handlers check each ticked field against the grid's header row before building cmdlet
' parameters, and at the end they restore the status label and re-enable the buttons.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares calendar dates only. Both values go through ToShortDateString and back to Date, so
    ''' the time of day drops out. A picked date 15 days before today gives a DateDiff of 15 and
    ''' shows the info box. A future date gives a negative difference and no message.
    ''' </summary>
    Private Sub ReportsMessageDateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportsMessageDateTo.ValueChanged
        Dim datNow As Date
        Dim datChange As Date

        datChange = CDate(ReportsMessageDateTo.Value.ToShortDateString)
        datNow = CDate(Now.ToShortDateString)

        ' DateDiff counts from the picked date to today, so it is positive only for past dates and
        ' 14 days back still passes.
        If DateDiff(DateInterval.Day, datChange, datNow) > 14 Then
            MessageBox.Show(("Date difference more than 2 weeks to the current Date can give no results!"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Exports users whose SKUAssigned is true, with UserPrincipalName always first and the ticked
    ''' columns after it. With direct export the cmdlet writes straight to the chosen file.
    ''' Otherwise it writes export0 in the temp folder, which is parsed into strPubArrayCSV,
    ''' rewritten to the chosen file by TweeDimensionaalArrayToCSV, then deleted.
    ''' </summary>
    Private Sub btnExImExportUsers_Click(sender As Object, e As System.EventArgs) Handles btnExImExportUsers.Click
        Dim strExportFile1 As String
        Dim strFields As String
        Dim strWorkingDir As String
        Dim objCSVNaarExcel As CsvNaarExcel

        ' Checked before any dialog or script work, so nothing starts and no button is disabled
        ' when it fails.
        If chkExImDisplayname.Checked = False Then
            MessageBox.Show(("DisplayName must be selected for export of Users"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        strExportFile1 = SaveEenBestand("", "Save CSV File of Users", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", True)

        ' A blank path from the save dialog is treated as a cancel.
        If strExportFile1.Trim = "" Then
            Exit Sub
        End If

        ' Precondition: this temp folder must already exist, because nothing here creates it
        ' before the script and CsvNaarExcel write and read files in it.
        strWorkingDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\temp\"

        ' Buttons are disabled and DoEvents processes pending messages, so the disabled state and
        ' the status text show before the work that follows.
        Call DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()


        ' Each ticked box appends a leading comma and a column name, so the string can follow
        ' UserPrincipalName directly in the select clause; with FirstName, DisplayName and Title
        ' ticked it becomes ",FirstName,DisplayName,Title".
        strFields = ""

        If chkExImFirstname.Checked = True Then
            strFields = strFields & ",FirstName"
        End If
        If chkExImLastname.Checked = True Then
            strFields = strFields & ",LastName"
        End If
        If chkExImDisplayname.Checked = True Then
            strFields = strFields & ",DisplayName"
        End If
        If chkExImTitle.Checked = True Then
            strFields = strFields & ",Title"
        End If
        If chkExImDepartment.Checked = True Then
            strFields = strFields & ",Department"
        End If
        If chkExImOffice.Checked = True Then
            strFields = strFields & ",Office"
        End If
        If chkExImPhonenumber.Checked = True Then
            strFields = strFields & ",Phone"
        End If
        If chkExImMobilephone.Checked = True Then
            strFields = strFields & ",MobilePhone"
        End If
        If chkExImFax.Checked = True Then
            strFields = strFields & ",Fax"
        End If
        If chkExImStreetaddress.Checked = True Then
            strFields = strFields & ",StreetAddress"
        End If
        If chkExImCity.Checked = True Then
            strFields = strFields & ",City"
        End If
        If chkExImState.Checked = True Then
            strFields = strFields & ",StateOrProvince"
        End If
        If chkExImPostalcode.Checked = True Then
            strFields = strFields & ",PostalCode"
        End If
        If chkExImCountry.Checked = True Then
            strFields = strFields & ",CountryOrRegion"
        End If
        If chkExImCompany.Checked = True Then
            strFields = strFields & ",Company"
        End If
        If chkExImManager.Checked = True Then
            strFields = strFields & ",Manager"
        End If

        ' Office365SmallLogin is called before the commands are appended to strOffice365Script and
        ' Office365Close after, so the export line sits between their parts; keep this order when
        ' adding commands.
        Call Office365SmallLogin()
        If chkExImDirectExport.Checked = True Then
            ' PowerShellLiteral single-quotes the path so spaces or quote characters in it cannot
            ' break the command; PowerShell accepts the en dash before NoTypeInformation as a
            ' parameter prefix.
            strOffice365Script = strOffice365Script & "Get-user | where-object {$_.SKUAssigned -eq $true} | select UserPrincipalName" & strFields & " | export-csv " & PowerShellLiteral(strExportFile1) & " –NoTypeInformation" & vbNewLine
        Else
            strOffice365Script = strOffice365Script & "Get-user | where-object {$_.SKUAssigned -eq $true} | select UserPrincipalName" & strFields & " | export-csv " & PowerShellLiteral(strWorkingDir & "\export0") & " –NoTypeInformation" & vbNewLine
        End If
        strOffice365Script = strOffice365Script & "start-sleep -s 3"
        Call Office365Close()
        Try
            ' Errors can surface two ways: RunScript sets shtErrorDetected, which ErrorMessage
            ' reports, or it throws, which the message box shows. In both cases execution carries
            ' on to the CSV step below.
            Call RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                Call ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' export0 is read twice with the same comma separator: TelCSVBestand first, then
        ' VerwerkCSVNaarPubArray, which leaves the result in the shared strPubArrayCSV that the
        ' next call writes out.
        If chkExImDirectExport.Checked = False Then
            ' Omzetten CSV bestand naar Excel, door eerst de CSV te defragmanteren etc
            objCSVNaarExcel = New CsvNaarExcel
            objCSVNaarExcel.TelCSVBestand(strWorkingDir & "\export0", ",")
            objCSVNaarExcel.VerwerkCSVNaarPubArray(strWorkingDir & "\export0", ",")
            Call TweeDimensionaalArrayToCSV(strPubArrayCSV, "of Users", strExportFile1)
            ' A 250 ms pause follows the write, before the file may be opened in Excel and before
            ' the temp file is deleted.
            Threading.Thread.Sleep(250)
        End If

        ' Excel is started through a PowerShell script built by OpenInExcelByPowershell, which
        ' runs with the same two error paths as the export.
        If chkExImOpenInExcel.Checked = True Then
            Try
                Call RunScript(OpenInExcelByPowershell(strExportFile1))
                If shtErrorDetected > 0 Then
                    Call ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' export0 is created only in the non-direct path, so it is removed only then.
        If chkExImDirectExport.Checked = False Then
            IO.File.Delete(strWorkingDir & "\export0")
        End If

        lblStatus.Text = "Ready"
        Call EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Applies the ticked fields from a CSV to existing users, matched by the UserPrincipalName
    ''' column, with one Set-User call per row. The file is parsed into strPubArrayCSV so that
    ''' VindVeldinArrayRegel can check its headers. A semicolon-separated file, or any file when
    ''' direct import is ticked, is rewritten through TweeDimensionaalArrayToCSV to export0, and
    ''' import-csv then reads that copy; it is called without a delimiter and so expects commas.
    ''' </summary>
    Private Sub btnExImUpdateUsers_Click(sender As Object, e As System.EventArgs) Handles btnExImUpdateUsers.Click
        Dim strImportFile1 As String
        Dim strWorkingDir As String
        Dim objCSVNaarExcel As CsvNaarExcel
        Dim strFields As String
        Dim CSVScheidingsTeken As String
        Dim fieldok As Boolean = False

        strImportFile1 = OpenEenBestand("", "Update Users from CSV File", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", "")

        If strImportFile1.Trim = "" Then
            Exit Sub
        End If

        strWorkingDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\temp\"

        ' Confirmation comes before the buttons are disabled, so cancelling leaves the form as it
        ' was.
        If MessageBox.Show("You have selected the current CSV File" & vbNewLine & strImportFile1 & vbNewLine & vbNewLine & "This file will only update the User(s) information", "Update Users(s)", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If

        Call DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        ' omzetten CSV bestand naar Excel, door eerst de CVS te defragmanteren etc
        objCSVNaarExcel = New CsvNaarExcel


        CSVScheidingsTeken = ","
        ' The initial comma is replaced at once by the separator ControlleerCVSScheidingsTeken
        ' reports for the file, and all three parsing calls use that value.
        CSVScheidingsTeken = objCSVNaarExcel.ControlleerCVSScheidingsTeken(strImportFile1)
        objCSVNaarExcel.TelCSVBestand(strImportFile1, CSVScheidingsTeken)
        objCSVNaarExcel.VerwerkCSVNaarPubArray(strImportFile1, CSVScheidingsTeken)
        ' From here on strImportFile1 may point at the temp copy. The same condition at Opruimen
        ' deletes that copy and never the user's original file.
        If CSVScheidingsTeken = ";" Or chkExImDirectImport.Checked = True Then
            Call TweeDimensionaalArrayToCSV(strPubArrayCSV, "of Users", strWorkingDir & "\export0")
            strImportFile1 = strWorkingDir & "\export0"
            Threading.Thread.Sleep(250)
        End If

        ' Each ticked field must exist in the header row. For a missing one, VindVeldinArrayRegel
        ' shows its own error and returns 30000, and the jump to Opruimen skips the script
        ' entirely, so one missing column cancels the whole update. Found fields add text such as
        ' " -Title $_.Title", mapping the CSV column of the same name to the Set-User parameter.
        strFields = ""
        fieldok = False
        If chkExImFirstname.Checked = True Then
            If VindVeldinArrayRegel("FirstName") = 30000 Then GoTo Opruimen
            strFields = strFields & " -FirstName $_.FirstName"
            fieldok = True
        End If
        If chkExImLastname.Checked = True Then
            If VindVeldinArrayRegel("LastName") = 30000 Then GoTo Opruimen
            strFields = strFields & " -LastName $_.LastName"
            fieldok = True
        End If
        If chkExImDisplayname.Checked = True Then
            If VindVeldinArrayRegel("DisplayName") = 30000 Then GoTo Opruimen
            strFields = strFields & " -DisplayName $_.DisplayName"
            fieldok = True
        End If
        If chkExImTitle.Checked = True Then
            If VindVeldinArrayRegel("Title") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Title $_.Title"
            fieldok = True
        End If
        If chkExImDepartment.Checked = True Then
            If VindVeldinArrayRegel("Department") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Department $_.Department"
            fieldok = True
        End If
        If chkExImOffice.Checked = True Then
            If VindVeldinArrayRegel("Office") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Office $_.Office"
            fieldok = True
        End If
        If chkExImPhonenumber.Checked = True Then
            If VindVeldinArrayRegel("Phone") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Phone $_.Phone"
            fieldok = True
        End If
        If chkExImMobilephone.Checked = True Then
            If VindVeldinArrayRegel("MobilePhone") = 30000 Then GoTo Opruimen
            strFields = strFields & " -MobilePhone $_.MobilePhone"
            fieldok = True
        End If
        If chkExImFax.Checked = True Then
            If VindVeldinArrayRegel("Fax") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Fax $_.Fax"
            fieldok = True
        End If
        If chkExImStreetaddress.Checked = True Then
            If VindVeldinArrayRegel("StreetAddress") = 30000 Then GoTo Opruimen
            strFields = strFields & " -StreetAddress $_.StreetAddress"
            fieldok = True
        End If
        If chkExImCity.Checked = True Then
            If VindVeldinArrayRegel("City") = 30000 Then GoTo Opruimen
            strFields = strFields & " -City $_.City"
            fieldok = True
        End If
        If chkExImState.Checked = True Then
            If VindVeldinArrayRegel("StateOrProvince") = 30000 Then GoTo Opruimen
            strFields = strFields & " -StateOrProvince $_.StateOrProvince"
            fieldok = True
        End If
        If chkExImPostalcode.Checked = True Then
            If VindVeldinArrayRegel("PostalCode") = 30000 Then GoTo Opruimen
            strFields = strFields & " -PostalCode $_.PostalCode"
            fieldok = True
        End If
        If chkExImCountry.Checked = True Then
            If VindVeldinArrayRegel("CountryOrRegion") = 30000 Then GoTo Opruimen
            strFields = strFields & " -CountryOrRegion $_.CountryOrRegion"
            fieldok = True
        End If
        If chkExImCompany.Checked = True Then
            If VindVeldinArrayRegel("Company") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Company $_.Company"
            fieldok = True
        End If
        If chkExImManager.Checked = True Then
            If VindVeldinArrayRegel("Manager") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Manager $_.Manager"
            fieldok = True
        End If

        ' fieldok stays False only when no box is ticked, because a missing column has already
        ' left through Opruimen.
        If fieldok = False Then
            MessageBox.Show(("No Fields for Update Users have been selected"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Call Office365SmallLogin()
            ' With Title and City ticked each row runs Set-User -identity $_.UserPrincipalName
            ' -Title $_.Title -City $_.City. The file must also carry a UserPrincipalName column,
            ' which the field checks above do not cover.
            strOffice365Script = strOffice365Script & "import-csv " & PowerShellLiteral(strImportFile1) & " | ForEach {Set-User -identity $_.UserPrincipalName" & strFields & "}" & vbNewLine
            strOffice365Script = strOffice365Script & "start-sleep -s 3"
            Call Office365Close()
            Try
                Call RunScript(strOffice365Script)
                If shtErrorDetected > 0 Then
                    Call ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

' Reached both normally and by the missing-field jumps. CSVScheidingsTeken and the checkbox are
' unchanged since the copy was made, so the test matches the one that created it.
Opruimen:
        If CSVScheidingsTeken = ";" Or chkExImDirectImport.Checked = True Then
            IO.File.Delete(strImportFile1)
        End If

        lblStatus.Text = "Ready"
        Call EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Runs two exports in one script. Mail contacts with DisplayName and ExternalEmailAddress go
    ''' to export1, and Get-Contact with DisplayName plus the ticked columns goes to export2.
    ''' export1 is parsed into strPubArrayCSV, export2 is parsed with the B variant, and only
    ''' strPubArrayBCSV is written to the chosen file. Both temp files are deleted afterwards.
    ''' </summary>
    Private Sub btnExImExportContacts_Click(sender As Object, e As System.EventArgs) Handles btnExImExportContacts.Click
        Dim strExportFile1 As String
        Dim strFields As String
        Dim strWorkingDir As String
        Dim objCSVNaarExcel As CsvNaarExcel
        Dim objCSVNaarExcelB As CsvNaarExcel

        If chkExImDisplayname.Checked = False Then
            MessageBox.Show(("DisplayName must be selected for export of Contacts"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        strExportFile1 = SaveEenBestand("", "Save CSV File of Contacts", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", True)

        If strExportFile1.Trim = "" Then
            Exit Sub
        End If

        strWorkingDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\temp\"

        Call DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        ' Unlike the user export, DisplayName is not appended here because the select already
        ' starts with it; with City ticked the select becomes DisplayName,City.
        strFields = ""

        If chkExImFirstname.Checked = True Then
            strFields = strFields & ",FirstName"
        End If
        If chkExImLastname.Checked = True Then
            strFields = strFields & ",LastName"
        End If
        If chkExImTitle.Checked = True Then
            strFields = strFields & ",Title"
        End If
        If chkExImDepartment.Checked = True Then
            strFields = strFields & ",Department"
        End If
        If chkExImOffice.Checked = True Then
            strFields = strFields & ",Office"
        End If
        If chkExImPhonenumber.Checked = True Then
            strFields = strFields & ",Phone"
        End If
        If chkExImMobilephone.Checked = True Then
            strFields = strFields & ",MobilePhone"
        End If
        If chkExImFax.Checked = True Then
            strFields = strFields & ",Fax"
        End If
        If chkExImStreetaddress.Checked = True Then
            strFields = strFields & ",StreetAddress"
        End If
        If chkExImCity.Checked = True Then
            strFields = strFields & ",City"
        End If
        If chkExImState.Checked = True Then
            strFields = strFields & ",StateOrProvince"
        End If
        If chkExImPostalcode.Checked = True Then
            strFields = strFields & ",PostalCode"
        End If
        If chkExImCountry.Checked = True Then
            strFields = strFields & ",CountryOrRegion"
        End If
        If chkExImCompany.Checked = True Then
            strFields = strFields & ",Company"
        End If
        If chkExImManager.Checked = True Then
            strFields = strFields & ",Manager"
        End If

        Call Office365SmallLogin()
        ' Both exports and their sleeps are appended to one script, so a single RunScript call
        ' produces export1 and export2.
        strOffice365Script = strOffice365Script & "Get-MailContact  | select DisplayName,ExternalEmailAddress | export-csv " & PowerShellLiteral(strWorkingDir & "\export1") & " –NoTypeInformation" & vbNewLine
        strOffice365Script = strOffice365Script & "start-sleep -s 2" & vbNewLine
        strOffice365Script = strOffice365Script & "Get-Contact  | select DisplayName" & strFields & " | export-csv " & PowerShellLiteral(strWorkingDir & "\export2") & " –NoTypeInformation" & vbNewLine
        strOffice365Script = strOffice365Script & "start-sleep -s 4"
        Call Office365Close()
        Try
            Call RunScript(strOffice365Script)
            If shtErrorDetected > 0 Then
                Call ErrorMessage(shtErrorDetected)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Omzetten CSV bestand naar Excel, door eerst de CVS te defragmanteren etc
        objCSVNaarExcel = New CsvNaarExcel
        ' Two separate CsvNaarExcel objects are used. export1 is parsed first into the standard
        ' grid, then export2 is parsed through VerwerkCSVNaarPubArrayB, whose grid is the one
        ' written out below.
        objCSVNaarExcel.TelCSVBestand(strWorkingDir & "\export1", ",")
        objCSVNaarExcel.VerwerkCSVNaarPubArray(strWorkingDir & "\export1", ",")

        ' Omzetten CSV bestand naar Excel, door eerst de CVS te defragmanteren etc
        objCSVNaarExcelB = New CsvNaarExcel
        objCSVNaarExcelB.TelCSVBestand(strWorkingDir & "\export2", ",")
        objCSVNaarExcelB.VerwerkCSVNaarPubArrayB(strWorkingDir & "\export2", ",")

        Call TweeDimensionaalArrayToCSV(strPubArrayBCSV, "of Contacts", strExportFile1)
        Threading.Thread.Sleep(250)

        If chkExImOpenInExcel.Checked = True Then
            Try
                Call RunScript(OpenInExcelByPowershell(strExportFile1))
                If shtErrorDetected > 0 Then
                    Call ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' This export always goes through the temp folder, so both files are deleted without a
        ' condition.
        IO.File.Delete(strWorkingDir & "\export1")
        IO.File.Delete(strWorkingDir & "\export2")

        lblStatus.Text = "Ready"
        Call EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Uses the same parsing, header checks and temp-copy rules as the user update. The difference
    ''' is the per-row script, which first creates a mail contact and then sets the ticked fields on
    ''' it.
    ''' </summary>
    Private Sub btnExImUpdateContacts_Click(sender As Object, e As System.EventArgs) Handles btnExImUpdateContacts.Click
        Dim strImportFile1 As String
        Dim strWorkingDir As String
        Dim objCSVNaarExcel As CsvNaarExcel
        Dim strFields As String
        Dim CSVScheidingsTeken As String
        Dim fieldok As Boolean = False

        strImportFile1 = OpenEenBestand("", "Update/Import Contacts from CSV File", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", "")

        If strImportFile1.Trim = "" Then
            Exit Sub
        End If

        strWorkingDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\temp\"

        If MessageBox.Show("You have selected the current CSV File" & vbNewLine & strImportFile1 & vbNewLine & vbNewLine & "This file will update the Contact(s) information or import new Contact(s) into Office365", "Update/Import Contact(s)", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If

        Call DisableButtonsOnForm()
        lblStatus.Text = "Working!"
        Application.DoEvents()

        ' omzetten CSV bestand naar Excel, door eerst de CVS te defragmanteren etc
        objCSVNaarExcel = New CsvNaarExcel


        CSVScheidingsTeken = ","
        ' Separator detection and parsing run before the checkboxes are read, so the header check
        ' below sees the file's real columns.
        CSVScheidingsTeken = objCSVNaarExcel.ControlleerCVSScheidingsTeken(strImportFile1)
        objCSVNaarExcel.TelCSVBestand(strImportFile1, CSVScheidingsTeken)
        objCSVNaarExcel.VerwerkCSVNaarPubArray(strImportFile1, CSVScheidingsTeken)
        If CSVScheidingsTeken = ";" Or chkExImDirectImport.Checked = True Then
            Call TweeDimensionaalArrayToCSV(strPubArrayCSV, "of Users", strWorkingDir & "\export0")
            strImportFile1 = strWorkingDir & "\export0"
            Threading.Thread.Sleep(250)
        End If

        strFields = ""
        fieldok = False
        If chkExImFirstname.Checked = True Then
            If VindVeldinArrayRegel("FirstName") = 30000 Then GoTo Opruimen
            strFields = strFields & " -FirstName $_.FirstName"
            fieldok = True
        End If
        If chkExImLastname.Checked = True Then
            If VindVeldinArrayRegel("LastName") = 30000 Then GoTo Opruimen
            strFields = strFields & " -LastName $_.LastName"
            fieldok = True
        End If
        If chkExImDisplayname.Checked = True Then
            If VindVeldinArrayRegel("DisplayName") = 30000 Then GoTo Opruimen
            strFields = strFields & " -DisplayName $_.DisplayName"
            fieldok = True
        End If
        If chkExImTitle.Checked = True Then
            If VindVeldinArrayRegel("Title") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Title $_.Title"
            fieldok = True
        End If
        If chkExImDepartment.Checked = True Then
            If VindVeldinArrayRegel("Department") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Department $_.Department"
            fieldok = True
        End If
        If chkExImOffice.Checked = True Then
            If VindVeldinArrayRegel("Office") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Office $_.Office"
            fieldok = True
        End If
        If chkExImPhonenumber.Checked = True Then
            If VindVeldinArrayRegel("Phone") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Phone $_.Phone"
            fieldok = True
        End If
        If chkExImMobilephone.Checked = True Then
            If VindVeldinArrayRegel("MobilePhone") = 30000 Then GoTo Opruimen
            strFields = strFields & " -MobilePhone $_.MobilePhone"
            fieldok = True
        End If
        If chkExImFax.Checked = True Then
            If VindVeldinArrayRegel("Fax") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Fax $_.Fax"
            fieldok = True
        End If
        If chkExImStreetaddress.Checked = True Then
            If VindVeldinArrayRegel("StreetAddress") = 30000 Then GoTo Opruimen
            strFields = strFields & " -StreetAddress $_.StreetAddress"
            fieldok = True
        End If
        If chkExImCity.Checked = True Then
            If VindVeldinArrayRegel("City") = 30000 Then GoTo Opruimen
            strFields = strFields & " -City $_.City"
            fieldok = True
        End If
        If chkExImState.Checked = True Then
            If VindVeldinArrayRegel("StateOrProvince") = 30000 Then GoTo Opruimen
            strFields = strFields & " -StateOrProvince $_.StateOrProvince"
            fieldok = True
        End If
        If chkExImPostalcode.Checked = True Then
            If VindVeldinArrayRegel("PostalCode") = 30000 Then GoTo Opruimen
            strFields = strFields & " -PostalCode $_.PostalCode"
            fieldok = True
        End If
        If chkExImCountry.Checked = True Then
            If VindVeldinArrayRegel("CountryOrRegion") = 30000 Then GoTo Opruimen
            strFields = strFields & " -CountryOrRegion $_.CountryOrRegion"
            fieldok = True
        End If
        If chkExImCompany.Checked = True Then
            If VindVeldinArrayRegel("Company") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Company $_.Company"
            fieldok = True
        End If
        If chkExImManager.Checked = True Then
            If VindVeldinArrayRegel("Manager") = 30000 Then GoTo Opruimen
            strFields = strFields & " -Manager $_.Manager"
            fieldok = True
        End If

        If fieldok = False Then
            MessageBox.Show(("No Fields for Update Contacts have been selected"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Call Office365SmallLogin()
            ' Per row: New-MailContact named after DisplayName, with UserPrincipalName as the
            ' external address, then Set-Contact on that same UserPrincipalName with the ticked
            ' fields; the semicolon runs both inside one ForEach block. Every row reads the
            ' DisplayName and UserPrincipalName columns, whether or not their boxes are ticked.
            strOffice365Script = strOffice365Script & "Import-Csv " & PowerShellLiteral(strImportFile1) & "  | ForEach {New-MailContact -Name $_.DisplayName -DisplayName $_.DisplayName -ExternalEmailAddress $_.UserPrincipalName ; set-Contact -identity $_.UserPrincipalName" & strFields & "}" & vbNewLine
            strOffice365Script = strOffice365Script & "start-sleep -s 3"
            Call Office365Close()
            Try
                Call RunScript(strOffice365Script)
                If shtErrorDetected > 0 Then
                    Call ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

' Deletes only the temp copy, under the same condition that created it, then restores the form
' whether the script ran or was skipped.
Opruimen:
        If CSVScheidingsTeken = ";" Or chkExImDirectImport.Checked = True Then
            IO.File.Delete(strImportFile1)
        End If

        lblStatus.Text = "Ready"
        Call EnableButtonsOnForm()
    End Sub

    ''' <summary>
    ''' Opens a chosen file in Excel through the PowerShell helper and does nothing when the dialog
    ''' returns an empty path.
    ''' </summary>
    Private Sub btnExImOpenCVSInExcel_Click(sender As Object, e As System.EventArgs) Handles btnExImOpenCVSInExcel.Click
        Dim strOpenFile1 As String

        strOpenFile1 = OpenEenBestand("", "Select CSV", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", "")

        ' Unlike the other handlers, this one does not trim the path and leaves the buttons and
        ' the status label as they are.
        If strOpenFile1 = "" Then
            ' Einde!
        Else
            Try
                Call RunScript(OpenInExcelByPowershell(strOpenFile1))
                If shtErrorDetected > 0 Then
                    Call ErrorMessage(shtErrorDetected)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Searches row 1 of strPubArrayCSV, treated as the header row, across columns 0 through
    ''' intPubMaxVeldenCSV inclusive, and returns the first column whose text equals strVeld
    ''' exactly. For a header FirstName,LastName in columns 0 and 1, "LastName" returns 1. The
    ''' not-found result is 30000, which callers test for; it lies beyond any index the loop returns
    ''' while the field count stays below 30000.
    ''' </summary>
    Private Function VindVeldinArrayRegel(ByVal strVeld As String) As Short
        Dim shtTeller As Short
        Dim shtMaxRegels As Short

        ' The field bound is converted to Short because the loop counter and the return type are
        ' Short.
        shtMaxRegels = CShort(intPubMaxVeldenCSV)
        For shtTeller = 0 To shtMaxRegels
            If strVeld = strPubArrayCSV(1, shtTeller) Then
                Return shtTeller
            End If
        Next
        MessageBox.Show("Selected '" & strVeld & "' field is not found in the CSV file, Import cancelled", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return 30000
    End Function

    ''' <summary>
    ''' Wraps a value in single quotes for a PowerShell command. It first doubles every
    ''' apostrophe-like character, because PowerShell treats U+2018 through U+201B as single quotes
    ''' too. For example, C:\It's\a.csv becomes 'C:\It''s\a.csv'. Dollar signs and double quotes
    ''' need no escaping, since PowerShell expands nothing inside single quotes.
    ''' </summary>
    Private Function PowerShellLiteral(ByVal strWaarde As String) As String
        Dim strTeken As String
        For Each strTeken In New String() {"'", ChrW(&H2018), ChrW(&H2019), ChrW(&H201A), ChrW(&H201B)}
            strWaarde = strWaarde.Replace(strTeken, strTeken & strTeken)
        Next
        Return "'" & strWaarde & "'"
    End Function

    ''' <summary>
    ''' Toggles FirstName and copies its new state to the other boxes. Country and Manager are not
    ''' touched, so their CheckedChanged warnings do not fire from this button.
    ''' </summary>
    Private Sub btnExImSelectDeselect_Click(sender As Object, e As System.EventArgs) Handles btnExImSelectDeselect.Click
        If chkExImFirstname.Checked = True Then
            chkExImFirstname.Checked = False
        Else
            chkExImFirstname.Checked = True
        End If
        chkExImLastname.Checked = chkExImFirstname.Checked
        chkExImDisplayname.Checked = chkExImFirstname.Checked
        chkExImTitle.Checked = chkExImFirstname.Checked
        chkExImDepartment.Checked = chkExImFirstname.Checked
        chkExImOffice.Checked = chkExImFirstname.Checked
        chkExImPhonenumber.Checked = chkExImFirstname.Checked
        chkExImMobilephone.Checked = chkExImFirstname.Checked
        chkExImFax.Checked = chkExImFirstname.Checked
        chkExImStreetaddress.Checked = chkExImFirstname.Checked
        chkExImCity.Checked = chkExImFirstname.Checked
        chkExImState.Checked = chkExImFirstname.Checked
        chkExImPostalcode.Checked = chkExImFirstname.Checked
        chkExImCompany.Checked = chkExImFirstname.Checked
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when code sets the box, and the warning appears only when the box
    ''' becomes checked.
    ''' </summary>
    Private Sub chkExImManager_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkExImManager.CheckedChanged
        If chkExImManager.Checked = True Then
            MessageBox.Show(("If 'Manager' is selected the field MUST be filled in the CSV when updating/importing" & vbNewLine & vbNewLine & "If the field is not correctly filled the complete line in the CSV will be ingored while updating/importing"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Shown only on checking, for the same reason as the Manager warning.
    ''' </summary>
    Private Sub chkExImCountry_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkExImCountry.CheckedChanged
        If chkExImCountry.Checked = True Then
            MessageBox.Show(("If 'CountryOrRegion' is selected the field MUST be filled in the CSV by using English names when updating/importing" & vbNewLine & vbNewLine & "If the field is not correctly filled the complete line in the CSV will be ingored while updating/importing" & vbNewLine & vbNewLine & "Take notice! When exporting the CSV this is normally filled with your own language when using non english enviroment!"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Parses a chosen CSV with separator detection and passes strPubArrayCSV to
    ''' TweeDimensionaalArrayToCSV with an empty target path. Nothing is sent to Office 365, and the
    ''' buttons and status label are not changed.
    ''' </summary>
    Private Sub Testbutton_Click(sender As System.Object, e As System.EventArgs) Handles Testbutton.Click
        Dim strImportFile1 As String
        Dim objCSVNaarExcel As CsvNaarExcel
        Dim CSVScheidingsTeken As String

        strImportFile1 = OpenEenBestand("", "Check CSV File", "CSV files (*.csv)|*.csv|All files (*.*)|*.*", "")

        If strImportFile1.Trim = "" Then
            Exit Sub
        End If

        ' omzetten CSV bestand naar Excel, door eerst de CVS te defragmanteren etc
        objCSVNaarExcel = New CsvNaarExcel

        CSVScheidingsTeken = ","
        CSVScheidingsTeken = objCSVNaarExcel.ControlleerCVSScheidingsTeken(strImportFile1)
        objCSVNaarExcel.TelCSVBestand(strImportFile1, CSVScheidingsTeken)
        objCSVNaarExcel.VerwerkCSVNaarPubArray(strImportFile1, CSVScheidingsTeken)
        ' The result depends on how TweeDimensionaalArrayToCSV handles an empty target path, since
        ' no file is chosen here.
        Call TweeDimensionaalArrayToCSV(strPubArrayCSV, "of Contacts", "")


    End Sub
End Class
