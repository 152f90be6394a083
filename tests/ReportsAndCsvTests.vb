''' <summary>Jobs 13 and 23 to 25: CSV export and import of users and contacts, the Excel
''' stand-in, and the reports.</summary>
Public Class ReportsAndCsvTests

    ''' <summary>
    ''' Builds a unique path in the temp folder from a fresh GUID in "N" form (32 hex digits, no
    ''' hyphens), so repeated or parallel tests never share a file; each caller deletes its own
    ''' file.
    ''' </summary>
    Private Shared Function TempFile(ByVal extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "o365-" & Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' Finds the grid window titled "Excel - " plus the sheet name and turns each grid row into its
    ''' cell values joined by "|", so a three-column header row reads "A|B|C".
    ''' </summary>
    Private Shared Function ExcelRows(ByVal sheetName As String) As List(Of String)
        ' Last picks the most recently opened matching window when several share a title, and it
        ' throws if none is open.
        Dim excel As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Name = "GridWindow" AndAlso f.Text = "Excel - " & sheetName)
        Dim grid As DataGridView = DirectCast(excel.Controls("Grid"), DataGridView)
        ' A cell with no value becomes an empty field between the separators.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))).ToList()
    End Function

    <Fact>
    Public Sub ExportUsersDirectlyAndOpenInExcel()
        Dim file As String = TempFile(".csv")
        Using ui As New Ui()
            ' With no field ticked, the export is refused with exactly one message; Single fails
            ' if the click shows none or more than one.
            Assert.Equal("DisplayName must be selected for export of Users", ui.Click("btnExImExportUsers").Single())
            ui.Check("chkExImDisplayname")
            ui.Check("chkExImCity")
            ' DirectExport together with OpenInExcel makes one click both write the CSV and open
            ' it in a grid window.
            ui.Check("chkExImDirectExport")
            ui.Check("chkExImOpenInExcel")
            ui.Click("btnExImExportUsers", file)
            ' UserPrincipalName always comes first even though only DisplayName and City were
            ' ticked, and every field is double-quoted: one header plus three user rows.
            Assert.Equal({"""UserPrincipalName"",""DisplayName"",""City""", """jan.jansen@contoso.com"",""Jan Jansen"",""Rotterdam""",
                          """piet.devries@contoso.com"",""Piet de Vries"",""Rotterdam""", """anna.smit@contoso.com"",""Anna Smit"",""Utrecht"""}, IO.File.ReadAllLines(file))
            ' The grid window is titled after the file name without its extension, which is how
            ' ExcelRows finds it.
            Assert.Equal("UserPrincipalName|DisplayName|City", ExcelRows(IO.Path.GetFileNameWithoutExtension(file))(0))
            ' Four rows means the header and all three users, the same as the file.
            Assert.Equal(4, ExcelRows(IO.Path.GetFileNameWithoutExtension(file)).Count)
        End Using
        ' The file is deleted only after Using ends, once the grid window that read it has been
        ' closed.
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ExportThroughTheCsvEngineThenUpdateUsersFromASemicolonFile()
        Dim export As String = TempFile(".csv")
        Dim import As String = TempFile(".csv")
        Using ui As New Ui()
            ' The select/deselect button toggles every field check box, so a second click clears
            ' them all again, shown here through the Fax box.
            ui.Click("btnExImSelectDeselect")
            Assert.True(ui.Ctl(Of CheckBox)("chkExImFax").Checked)
            ui.Click("btnExImSelectDeselect")
            Assert.False(ui.Ctl(Of CheckBox)("chkExImFax").Checked)
            ui.Check("chkExImDisplayname")
            ui.Check("chkExImPhonenumber")
            ' Without DirectExport the export goes through the CSV engine; row index 2 is the
            ' second user.
            ui.Click("btnExImExportUsers", export)
            Assert.Equal("""piet.devries@contoso.com"",""Piet de Vries"",""+31 10 5550102""", IO.File.ReadAllLines(export)(2))
            ' The engine's intermediate export files under LocalApplicationData\temp must be gone
            ' once the export has finished.
            Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "temp"), "export*"))
            ' The update file is semicolon-separated and has a quoted field that itself contains a
            ' semicolon, so the separator must be found from the header and the quotes must keep
            ' "; Sales" inside DisplayName.
            IO.File.WriteAllText(import, "UserPrincipalName;DisplayName;Phone" & vbCrLf & "piet.devries@contoso.com;""Piet de Vries; Sales"";+31 10 5559999" & vbCrLf)
            ui.Check("chkExImDisplayname", False)
            ui.Check("chkExImPhonenumber", False)
            ' The path answers the file dialog and OK the message box; with no field ticked, the
            ' last message shown is the refusal.
            Assert.Equal("No Fields for Update Users have been selected", ui.Click("btnExImUpdateUsers", import, "OK").Last())
            ui.Check("chkExImDisplayname")
            ui.Check("chkExImPhonenumber")
            ui.Check("chkExImTitle")
            ' Every ticked field must appear as a CSV column, so a missing Title cancels the whole
            ' import before anything changes.
            Assert.Equal("Selected 'Title' field is not found in the CSV file, Import cancelled", ui.Click("btnExImUpdateUsers", import, "OK").Last())
            ui.Check("chkExImTitle", False)
            ' GetTempFileName creates an empty file, so there is no header and the first ticked
            ' field, DisplayName, is reported missing.
            Dim empty As String = IO.Path.GetTempFileName()
            Assert.Equal("Selected 'DisplayName' field is not found in the CSV file, Import cancelled", ui.Click("btnExImUpdateUsers", empty, "OK").Last())
            IO.File.Delete(empty)
            ' The valid import changes the display name and phone, and the export that follows
            ' proves the change reached the tenant.
            ui.Click("btnExImUpdateUsers", import, "OK")
            ui.Click("btnExImExportUsers", export, "OK")
            Assert.Equal("""piet.devries@contoso.com"",""Piet de Vries; Sales"",""+31 10 5559999""", IO.File.ReadAllLines(export)(2))
            ' Importing leaves its source file in place.
            Assert.True(IO.File.Exists(import))
        End Using
        IO.File.Delete(export)
        IO.File.Delete(import)
    End Sub

    <Fact>
    Public Sub ContactsAreExportedUpdatedAndImported()
        Dim file As String = TempFile(".csv")
        Using ui As New Ui()
            ui.Check("chkExImDisplayname")
            ui.Check("chkExImCompany")
            ' Unlike users, the contact export has no UserPrincipalName column; the single seeded
            ' contact has the same name and company.
            ui.Click("btnExImExportContacts", file)
            Assert.Equal({"""DisplayName"",""Company""", """Leverancier BV"",""Leverancier BV"""}, IO.File.ReadAllLines(file))
            ' The first row matches an existing contact and changes its company; the second
            ' matches none and must create a new contact.
            IO.File.WriteAllText(file, """UserPrincipalName"",""DisplayName"",""Company""" & vbCrLf &
                                       """orders@supplier.example"",""Leverancier BV"",""Leverancier Holding""" & vbCrLf &
                                       """info@transport.example"",""Transport NV"",""Transport NV""" & vbCrLf)
            ui.Click("btnExImUpdateContacts", file, "OK")
            Assert.Equal("Leverancier Holding", CStr(ui.Record("Recipient", "Name", "Leverancier BV").Element("Company")))
            Dim created As XElement = ui.Record("Recipient", "Name", "Transport NV")
            ' A created contact stores the address as its external address with an uppercase SMTP:
            ' prefix.
            Assert.Equal("SMTP:info@transport.example", CStr(created.Element("ExternalEmailAddress")))
            Assert.Equal("Transport NV", CStr(created.Element("Company")))
            ui.Click("btnExImExportContacts", file, "OK")
            Assert.Contains("""Transport NV"",""Transport NV""", IO.File.ReadAllLines(file))
            ui.Check("chkExImCompany", False)
            ui.Click("btnExImExportContacts", file, "OK")
            ' Unticking Company drops that column, leaving a header and one name per contact.
            Assert.Equal({"""DisplayName""", """Leverancier BV""", """Transport NV"""}, IO.File.ReadAllLines(file))
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub OpenCsvInExcelSplitsTheFileOrGivesAnEmptyWorkbook()
        Dim file As String = TempFile(".csv")
        ' The second field is quoted and holds a comma, so a correct split gives two columns, not
        ' three.
        IO.File.WriteAllText(file, "Name,Note" & vbCrLf & "a,""b, c""" & vbCrLf)
        ' Opening a CSV in a grid needs no login.
        Using ui As New Ui(login:=False)
            ui.Click("btnExImOpenCVSInExcel", file)
            Assert.Equal({"Name|Note", "a|b, c"}, ExcelRows(IO.Path.GetFileNameWithoutExtension(file)))
            ' An empty file must still open a grid window, with no rows.
            IO.File.WriteAllText(file, "")
            ui.Click("btnExImOpenCVSInExcel", file)
            Assert.Empty(ExcelRows(IO.Path.GetFileNameWithoutExtension(file)))
            ' Cancelling the file dialog must end quietly; Answering fails if a queued answer is
            ' left unused.
            ui.Click("btnExImOpenCVSInExcel", "Cancel")
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AliasesReportListsEveryUserMailboxWithItsAddresses()
        Dim file As String = TempFile(".csv")
        Using ui As New Ui()
            ' Count is the number of addresses, three per mailbox here (primary SMTP, secondary
            ' smtp and SIP), listed with spaces between them.
            ui.Click("btnReportViewAlias", file)
            Assert.Equal({"""Name"",""count"",""EmailAddresses""",
                          """jan.jansen"",""3"",""SMTP:jan.jansen@contoso.com smtp:jan.jansen@contoso.onmicrosoft.com SIP:jan.jansen@contoso.com""",
                          """piet.devries"",""3"",""SMTP:piet.devries@contoso.com smtp:piet.devries@contoso.onmicrosoft.com SIP:piet.devries@contoso.com""",
                          """anna.smit"",""3"",""SMTP:anna.smit@contoso.com smtp:anna.smit@contoso.onmicrosoft.com SIP:anna.smit@contoso.com"""}, IO.File.ReadAllLines(file))
            ' Cancelling the save dialog must show no message.
            ui.Click("btnReportSaveAlias", "Cancel")
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub MailboxSizesAreShownOrSaved()
        Dim file As String = TempFile(".txt")
        Using ui As New Ui()
            ui.Click("btnReportViewMailboxSizes")
            ' Names are padded to 60 characters, then the size with its unit and the exact byte
            ' count with commas; for example, 10 MB is 10 × 1024 × 1024 = 10,485,760 bytes.
            Assert.Contains("Jan Jansen".PadRight(60) & "1.205 GB (1,294,336,000 bytes)", ui.Text("txtReportsOutput"))
            Assert.Contains("Info".PadRight(60) & "10 MB (10,485,760 bytes)", ui.Text("txtReportsOutput"))
            ui.Click("btnReportSaveMailboxSizes", file)
            Dim lines As String() = IO.File.ReadAllLines(file)
            Assert.Contains("Anna Smit".PadRight(60) & "700 MB (734,003,200 bytes)", lines)
            ' The saved file also carries the padded header row.
            Assert.Contains("DisplayName".PadRight(60) & "TotalItemSize", lines)
        End Using
        IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' Sets both pickers inside Answering so that any warning a value change raises is answered and
    ''' checked.
    ''' </summary>
    Private Shared Sub SetDates(ByVal ui As Ui, ByVal from As Date, ByVal [to] As Date)
        ui.Answering(Sub()
                         ui.Ctl(Of DateTimePicker)("ReportsMessageDateFrom").Value = from
                         ui.Ctl(Of DateTimePicker)("ReportsMessageDateTo").Value = [to]
                     End Sub)
    End Sub

    <Fact>
    Public Sub MessageTrackingFindsMailSentFromOrToTheAddressBetweenTheDates()
        Using ui As New Ui()
            ui.Click("btnGetUsers")
            ui.SelectItems("lstBoxUserslist", "jan.jansen@contoso.com")
            ui.Click("btnReportMessageTrackAdd")
            ' This one-week window holds the order and sales mails sent from the address, but not
            ' the budget mail.
            SetDates(ui, #12/1/2026#, #12/8/2026#)
            ui.Click("btnApplyMessageTracking")
            Dim output As String = ui.Text("txtMessageTrackingReportsOutput")
            Assert.Contains("Subject          : Order 1001", output)
            Assert.Contains("Subject          : Weekly sales figures", output)
            Assert.DoesNotContain("RE: Budget 2027", output)
            ' Each result is preceded by a line of dashes and starts with its Message Trace Id.
            Assert.Contains(vbCrLf & "----------------------------------------------------------------------" & vbCrLf & "Message Trace Id : ", output)
            ' The search switches to mail sent to the address.
            ui.Check("rdoMailSendTo")
            ' When From equals To, applying moves the end date one day on to 11 December, so that
            ' a full day is searched.
            SetDates(ui, #12/10/2026#, #12/10/2026#)
            ui.Click("btnApplyMessageTracking")
            Assert.Equal(#12/11/2026#, ui.Ctl(Of DateTimePicker)("ReportsMessageDateTo").Value.Date)
            Assert.Contains("Subject          : Budget 2027", ui.Text("txtMessageTrackingReportsOutput"))
            Assert.DoesNotContain("Order", ui.Text("txtMessageTrackingReportsOutput"))
        End Using
    End Sub

    <Fact>
    Public Sub MessageTrackingDateChecksWarn()
        Using ui As New Ui()
            ui.SetText("txtReportMessageTrackIdentity", "jan.jansen@contoso.com")
            ' A start date 15 days back warns once about ranges over two weeks, while 14 days back
            ' passes silently.
            Assert.Equal({"Date difference more than 2 weeks to the current Date can give no results!"}, ui.Answering(Sub() ui.Ctl(Of DateTimePicker)("ReportsMessageDateFrom").Value = Now.AddDays(-15)))
            Assert.Empty(ui.Answering(Sub() ui.Ctl(Of DateTimePicker)("ReportsMessageDateFrom").Value = Now.AddDays(-14)))
            ' A start date after the end date is refused only when the search is applied, with one
            ' message.
            SetDates(ui, Now.AddDays(-2), Now.AddDays(-3))
            Assert.Equal("StartDate can't be after EndDate!", ui.Click("btnApplyMessageTracking").Single())
        End Using
    End Sub
End Class
