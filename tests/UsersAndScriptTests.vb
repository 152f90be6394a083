''' <summary>Jobs 6 to 9 and 28, sign-in and the execution policy, through the stand-in's engine.</summary>
Public Class UsersAndScriptTests

    ''' <summary>
    ''' Reads the mailbox users, then changes the tenant data between clicks to show that each click
    ''' reads the tenant again rather than reusing the earlier list.
    ''' </summary>
    <Fact>
    Public Sub GetUsersListsMailboxUsersAndOnTheNextClickWhatTheTenantNowHolds()
        Using ui As New Ui()
            ui.Click("btnGetUsers")
            Assert.Equal({"jan.jansen@contoso.com", "piet.devries@contoso.com", "anna.smit@contoso.com"}, ui.Items("lstBoxUserslist"))
            ' The edit gives anna.smit a mixed-case onmicrosoft.com principal name, and the next
            ' list is expected to show it lowercased.
            ui.EditTenant(Sub(doc)
                              Dim anna As XElement = doc.Root.Elements("Recipient").Single(Function(r) r.Element("Alias").Value = "anna.smit")
                              anna.Element("UserPrincipalName").Value = "Anna.Smit@Contoso.onmicrosoft.com"
                          End Sub)
            ui.Click("btnGetUsers")
            Assert.Contains("anna.smit@contoso.onmicrosoft.com", ui.Items("lstBoxUserslist"))
            ' With the unlicensed box checked, the same button lists only kees.bakker, who is not
            ' among the three mailbox users.
            ui.Check("chkUnlicensedUsers")
            ui.Click("btnGetUsers")
            Assert.Equal({"kees.bakker@contoso.com"}, ui.Items("lstBoxUserslist"))
        End Using
    End Sub

    <Fact>
    Public Sub ClearAndAddByHand()
        Using ui As New Ui()
            ' The second click is answered with Cancel, and afterwards the list holds just the
            ' first address, lowercased, so a cancelled entry adds nothing.
            ui.Click("btnManualInputUsers", "Someone@Contoso.com")
            ui.Click("btnManualInputUsers", "Cancel")
            Assert.Equal({"someone@contoso.com"}, ui.Items("lstBoxUserslist"))
            ui.Click("btnClearUserList")
            Assert.Empty(ui.Items("lstBoxUserslist"))
        End Using
    End Sub

    <Fact>
    Public Sub UserDetailsShowTheMsolUserInTheColonColumn()
        Using ui As New Ui()
            ui.Click("btnGetUsers")
            ui.SelectItems("lstBoxUserslist", "piet.devries@contoso.com")
            ui.Click("btnAddUserDetails")
            ui.Click("btnGetUserDetails")
            ' The details come back as one text joined by CRLF, one property per line, with names
            ' padded so each colon sits in the same column.
            Dim lines As String() = ui.Text("txtUserDetailsResult").Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal("UserPrincipalName      : piet.devries@contoso.com", lines(0))
            Assert.Contains("DisplayName            : Piet de Vries", lines)
            ' A property with no value still gets its own line, ending after the colon and space.
            Assert.Contains("Fax                    : ", lines)
            ' Twenty lines in all, so the test also fails if properties are added or dropped.
            Assert.Equal(20, lines.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Puts the script in the editor and runs it, returning whatever messages the click produced,
    ''' given the answers passed in.
    ''' </summary>
    Private Shared Function RunTyped(ByVal ui As Ui, ByVal script As String, ByVal ParamArray answers As String()) As List(Of String)
        ui.SetText("txtScript", script)
        Return ui.Click("btnApplyRunScript", answers)
    End Function

    <Fact>
    Public Sub RunScriptShowsTablesListsAndStrings()
        Using ui As New Ui()
            RunTyped(ui, "Get-Mailbox | FT Name,PrimarySmtpAddress")
            Dim lines As String() = ui.Text("txtScriptOutput").Split({vbCrLf}, StringSplitOptions.None)
            ' With two columns, each column but the last is padded to 60 characters, and a blank
            ' line comes before the header.
            Assert.Equal({"", "Name".PadRight(60) & "PrimarySmtpAddress", "----".PadRight(60) & "------------------", "jan.jansen".PadRight(60) & "jan.jansen@contoso.com"}, lines.Take(4))
            Assert.Contains("Info".PadRight(60) & "info@contoso.com", lines)
            RunTyped(ui, "Get-MsolUser | Select UserPrincipalName,isLicensed")
            Assert.Contains("kees.bakker@contoso.com".PadRight(60) & "False", ui.Text("txtScriptOutput"))
            RunTyped(ui, """a"",""b"" | ForEach { $_ }")
            ' Each string goes on its own CRLF line, and Environment.NewLine closes the output.
            Assert.Equal("a" & vbCrLf & "b" & vbCrLf & Environment.NewLine, ui.Text("txtScriptOutput"))
            ui.Click("btnClearRunScript")
            Assert.Equal("", ui.Text("txtScript"))
            ' A single object shown without a format is expected as a list of name, colon and
            ' value lines, with a collection shown in braces.
            RunTyped(ui, "Get-Mailbox info")
            Assert.Contains(vbCrLf & "PrimarySmtpAddress            : info@contoso.com" & vbCrLf, ui.Text("txtScriptOutput"))
            Assert.Contains(vbCrLf & "EmailAddresses                : {SMTP:info@contoso.com, smtp:info@contoso.onmicrosoft.com}" & vbCrLf, ui.Text("txtScriptOutput"))
            ' With three columns the width drops to 40: the 60-character Long value is cut to its
            ' first 36 characters plus "..." (39 characters) and padded to 40.
            RunTyped(ui, "Get-Mailbox | Select Name, @{name=""Long"";expression={$_.Name + ' - ' + $_.PrimarySmtpAddress + ' - ' + $_.UserPrincipalName}}, Alias")
            Assert.Contains("jan.jansen".PadRight(40) & ("jan.jansen - jan.jansen@contoso.com - jan.jansen@contoso.com".Substring(0, 36) & "...").PadRight(40) & "jan.jansen" & vbCrLf, ui.Text("txtScriptOutput"))
        End Using
    End Sub

    <Fact>
    Public Sub RunScriptReportsUnknownCommandsAndBadScriptsAndTheDebugWindowKeepsThem()
        Using ui As New Ui()
            Dim shown As String = RunTyped(ui, "Get-Mailbox" & vbCrLf & "Get-Nothing -Identity x").Single()
            Assert.StartsWith("A Powershell cmdlet is not reconized", shown)
            shown = RunTyped(ui, "Get-Mailbox | Where-Object { $_.Name -eq 'x' })").Single()
            Assert.StartsWith("Error in script : Unexpected token ')'", shown)
            Assert.Contains("At line:7 char:1" & vbCrLf & "+ Get-Mailbox | Where-Object { $_.Name -eq 'x' })", shown)
            shown = RunTyped(ui, "$nothing.Trim()").Single()
            Assert.Contains("You cannot call a method on a null-valued expression.", shown)
            ui.Click("DebugToolStripMenuItem")
            Dim debugText As String = Ui.Window("debug").Controls("txtDebug").Text
            Assert.Contains("The term 'Get-Nothing' is not recognized", debugText)
            Assert.Contains("At line:8 char:1", debugText)
            Assert.Contains("null-valued expression", debugText)
        End Using
    End Sub

    <Fact>
    Public Sub WrongOrEmptyPasswordIsRefusedOnEveryJob()
        Using ui As New Ui()
            ui.SetText("txtPass", "wrong")
            ' A wrong password gives a hedging message, and the user list stays empty.
            Assert.StartsWith("Maybe Admin Username or Admin Password incorrect?", ui.Click("btnGetUsers").Single())
            Assert.Empty(ui.Items("lstBoxUserslist"))
            ui.SetText("txtPass", "")
            ' An empty password gives this exact message with no "Maybe", this time through the
            ' script job.
            Assert.Equal("Admin Username or Admin Password incorrect!", RunTyped(ui, "Get-Mailbox").Single())
            ui.SetText("txtPass", Ui.AdminPassword)
            ui.SetText("cmbUserName", "nobody@contoso.onmicrosoft.com")
            Assert.StartsWith("Maybe Admin Username", ui.Click("btnGetUsers").Single())
        End Using
    End Sub

    ''' <summary>
    ''' Sets the machine-wide PowerShell execution policy in the registry, so the test needs write
    ''' access to HKLM.
    ''' </summary>
    <Fact>
    Public Sub RestrictedExecutionPolicyStopsEveryLoginUntilHelpSetsItUnrestricted()
        Const key As String = "Software\Microsoft\PowerShell\1\ShellIds\Microsoft.PowerShell"
        Using ui As New Ui()
            ' A first successful login shows the setup works before the policy is changed.
            ui.Click("btnGetUsers")
            Using policy As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, True)
                policy.SetValue("ExecutionPolicy", "Restricted")
            End Using
            Try
                Assert.StartsWith("Maybe Execution of Scripts on this system is disabled?", ui.Click("btnGetUsers").Single())
                Assert.StartsWith("Maybe Execution of Scripts on this system is disabled?", RunTyped(ui, "Get-Mailbox").Single())
                ui.Click("ViewHelpToolStripMenuItem")
                ' Pressing the Help window's policy button must produce no messages at all, and
                ' after it the login succeeds again.
                Assert.Empty(ui.Answering(Sub() DirectCast(Ui.Window("Help").Controls("btnSetExecutionPolicy"), Button).PerformClick()))
                ui.Click("btnGetUsers")
                Assert.Equal(3, ui.Items("lstBoxUserslist").Count)
            Finally
                ' Cleanup runs even when an assertion fails; passing False to DeleteValue keeps a
                ' missing value from throwing.
                Using policy As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, True)
                    policy.DeleteValue("ExecutionPolicy", False)
                End Using
            End Try
        End Using
    End Sub
End Class
