''' <summary>Jobs 10 to 12, 16 to 18, 26 and 27: addresses, updates, logins, passwords,
''' forwarding, global settings and the recycle bin.</summary>
Public Class ManageUsersTests

    ''' <summary>
    ''' Reads a stored property of the recipient with this alias, so a check sees what was written
    ''' and not what the form shows. Booleans come back as the text True or False because
    ''' Tenant.Save stores them with ToString, and an absent property gives Nothing.
    ''' </summary>
    Private Shared Function Value(ByVal ui As Ui, ByVal mailAlias As String, ByVal name As String) As String
        Return CStr(ui.Record("Recipient", "Alias", mailAlias).Element(name))
    End Function

    ''' <summary>
    ''' Gives the stored EmailAddresses in saved order, one child element per address as Tenant.Save
    ''' writes a list, with SIP and other prefixes included.
    ''' </summary>
    Private Shared Function Addresses(ByVal ui As Ui, ByVal mailAlias As String) As String()
        Return ui.Record("Recipient", "Alias", mailAlias).Element("EmailAddresses").Elements().Select(Function(v) v.Value).ToArray()
    End Function

    ''' <summary>
    ''' Fills the user list and selects the given entries; most tests then move this selection into
    ''' a tab with that tab's add button.
    ''' </summary>
    Private Shared Sub LoadUsers(ByVal ui As Ui, ByVal ParamArray selected As String())
        ui.Click("btnGetUsers")
        ui.SelectItems("lstBoxUserslist", selected)
    End Sub

    <Fact>
    Public Sub SecondaryAddressesAddSwapPrimaryAndRemove()
        Using ui As New Ui()
            LoadUsers(ui, "jan.jansen@contoso.com")
            ui.Click("btnSecEmailAddSelectedUser")
            ui.Click("btnSecEmailGetEmailaddresses")
            ' The primary address comes first, with the upper-case SMTP prefix by which
            ' Tenant.PrimarySmtp finds it.
            Assert.Equal({"SMTP:jan.jansen@contoso.com", "smtp:jan.jansen@contoso.onmicrosoft.com"}, ui.Items("lstSecEmailSecondaryAdresses"))
            Assert.Equal({"contoso.onmicrosoft.com", "contoso.com"}, ui.Items("lstSecEmailDomains"))
            ui.SetText("txtSecEmailAlias", "jj")
            ui.SelectItems("lstSecEmailDomains", "contoso.com")
            Assert.Equal("jj@contoso.com", ui.Text("lblSecEmailPreview"))
            ' The second argument is the reply to what the button asks; later tests pass No to see
            ' that nothing is written.
            ui.Click("btnSecEmailAddAlias", "Yes")
            Assert.Contains("smtp:jj@contoso.com", ui.Items("lstSecEmailSecondaryAdresses"))
            ui.SelectItems("lstSecEmailSecondaryAdresses", "smtp:jj@contoso.com")
            ui.Click("btnSecEmailSetPrimary", "Yes")
            ' Setting a primary moves the chosen address to the front in upper case and turns the
            ' old primary into a lower-case smtp entry, keeping the order of the rest.
            Assert.Equal({"SMTP:jj@contoso.com", "smtp:jan.jansen@contoso.com", "smtp:jan.jansen@contoso.onmicrosoft.com"}, ui.Items("lstSecEmailSecondaryAdresses"))
            ui.SelectItems("lstSecEmailSecondaryAdresses", "SMTP:jj@contoso.com")
            ' Removing the primary is refused with one message and no question, so no reply is
            ' passed.
            Assert.Equal("You can't Remove your Primary Email Address/Alias!", ui.Click("btnSecemailRemoveAlias").Single())
            ui.SelectItems("lstSecEmailSecondaryAdresses", "smtp:jan.jansen@contoso.onmicrosoft.com")
            ui.Click("btnSecemailRemoveAlias", "Yes")
            Assert.Equal({"SMTP:jj@contoso.com", "smtp:jan.jansen@contoso.com"}, ui.Items("lstSecEmailSecondaryAdresses"))
            ' The tenant still holds the SIP address, which the form's list leaves out because it
            ' shows only smtp entries.
            Assert.Equal({"SMTP:jj@contoso.com", "smtp:jan.jansen@contoso.com", "SIP:jan.jansen@contoso.com"}, Addresses(ui, "jan.jansen"))
        End Using
    End Sub

    <Fact>
    Public Sub AnInvalidOrTakenAliasDoesNotReachTheMailboxButALongDomainEndingDoes()
        Using ui As New Ui()
            ' Adds an accepted domain whose last label is seven letters long, so the address check
            ' must accept an ending longer than two or three letters.
            ui.EditTenant(Sub(doc) doc.Root.Elements("AcceptedDomain").Last().AddAfterSelf(New XElement("AcceptedDomain", New XElement("Name", "contoso.company"), New XElement("DomainName", "contoso.company"))))
            ui.SetText("txtSecEmailDetailsIdentity", "jan.jansen@contoso.com")
            ui.Click("btnSecEmailGetEmailaddresses")
            ui.SelectItems("lstSecEmailDomains", "contoso.com")
            ui.SetText("txtSecEmailAlias", "j j")
            Assert.Equal("Emailaddress 'j j@contoso.com' is not valid!", ui.Click("btnSecEmailAddAlias").Last())
            ui.SetText("txtSecEmailAlias", "piet.devries")
            ui.Click("btnSecEmailAddAlias", "Yes")
            ' Three is the two SMTP addresses plus the SIP one: an alias that belongs to another
            ' user is not added, even after Yes.
            Assert.Equal(3, Addresses(ui, "jan.jansen").Length)
            Assert.DoesNotContain("smtp:piet.devries@contoso.com", ui.Items("lstSecEmailSecondaryAdresses"))
            ui.SelectItems("lstSecEmailDomains", "contoso.company")
            ui.SetText("txtSecEmailAlias", "jj")
            ui.Click("btnSecEmailAddAlias", "Yes")
            Assert.Contains("smtp:jj@contoso.company", Addresses(ui, "jan.jansen"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateUserLoadsFieldsAndWritesTheTickedOnes()
        Using ui As New Ui()
            Assert.Equal("No User selected!", ui.Click("btnUpdateUserGetUserDetails").Single())
            Assert.Equal("No User(s) added!", ui.Click("btnUpdateUserApplyUpdate").Single())
            LoadUsers(ui, "piet.devries@contoso.com", "anna.smit@contoso.com")
            ' Both selected users go into the update list, but details are then loaded for only
            ' one of them.
            ui.Click("btnUpdateUserAddUser")
            ui.SelectItems("lstUpdateUserIdentity", "piet.devries@contoso.com")
            ui.Click("btnUpdateUserGetUserDetails")
            Assert.Equal("Piet", ui.Text("txtUpdateUserFirstName").Trim())
            Assert.Equal("Sales Representative", ui.Text("txtUpdateUserTitle"))
            Assert.Equal("", ui.Text("txtUpdateUserFax"))
            ' Country and location appear in upper case on the form, while the tenant keeps
            ' Country as a name and UsageLocation as a two-letter code, as the later checks show.
            Assert.Equal("NETHERLANDS", ui.Text("cmbUpdateUserCountry"))
            Assert.Equal("NETHERLANDS", ui.Text("cmbUpdateUserLocation"))
            ' Right after loading, no field is ticked, so there is nothing to apply.
            Assert.Equal("You have not selected any item to update!", ui.Click("btnUpdateUserApplyUpdate").Single())
            ui.SetText("txtUpdateUserTitle", "Key Account Manager")
            ui.Ctl(Of ComboBox)("cmbUpdateUserLocation").SelectedItem = "BELGIUM"
            ui.Click("btnUpdateUserApplyUpdate", "No")
            Assert.Equal("Sales Representative", Value(ui, "piet.devries", "Title"))
            ui.Click("btnUpdateUserApplyUpdate", "Yes")
            ' The edit goes to every user in the list, not only the one whose details were loaded,
            ' so the second user gets the new title too.
            Assert.Equal("Key Account Manager", Value(ui, "anna.smit", "Title"))
            ' Choosing BELGIUM stores the code BE, while Country, which was not edited, keeps its
            ' stored value.
            Assert.Equal("BE", Value(ui, "piet.devries", "UsageLocation"))
            Assert.Equal("Netherlands", Value(ui, "piet.devries", "Country"))
            ui.Click("btnUpdateUserGetUserDetails")
            Assert.Equal("Key Account Manager", ui.Text("txtUpdateUserTitle").Trim())
            Assert.Equal("BELGIUM", ui.Text("cmbUpdateUserLocation"))
            ui.SetText("txtUpdateUserDisplayName", "")
            Assert.Equal("'Displayname' can't be empty!", ui.Click("btnUpdateUserApplyUpdate").Single())
            ui.Click("btnUpdateUserClearIdentity")
            Assert.Empty(ui.Items("lstUpdateUserIdentity"))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeLoginMovesUsersToTheChosenDomain()
        Using ui As New Ui()
            ui.Click("btnChangeLoginGetDomains")
            Assert.Equal({"contoso.onmicrosoft.com", "contoso.com"}, ui.Items("lstChangeLoginDomains"))
            ui.SelectItems("lstChangeLoginDomains", "contoso.onmicrosoft.com")
            ' Here the second argument is the typed identity; a user already on the chosen domain
            ' is refused when added.
            ui.Click("btnManualInputUsers", "kees@contoso.onmicrosoft.com")
            Assert.Contains("can't be from selected domain", ui.Click("btnChangeUserAddUser").Single())
            LoadUsers(ui, "jan.jansen@contoso.com", "anna.smit@contoso.com")
            ui.Click("btnChangeUserAddUser")
            Assert.Equal({"jan.jansen@contoso.com", "anna.smit@contoso.com"}, ui.Items("lstChangeLoginIdentity"))
            ui.Click("btnChangeLoginApply")
            ' Only the two moved users show the chosen domain in the loaded list, the third keeps
            ' its own login, and the move list is emptied.
            Assert.Equal({"jan.jansen@contoso.onmicrosoft.com", "piet.devries@contoso.com", "anna.smit@contoso.onmicrosoft.com"}, ui.Items("lstBoxUserslist"))
            Assert.Empty(ui.Items("lstChangeLoginIdentity"))
            ' The login moves, but the primary SMTP address stays unchanged in first position.
            Assert.Equal("SMTP:jan.jansen@contoso.com", Addresses(ui, "jan.jansen")(0))
        End Using
    End Sub

    <Fact>
    Public Sub PasswordResetStoresPasswordAndOptionsForEveryListedUser()
        Using ui As New Ui()
            Assert.Equal("No User(s) added in list!", ui.Click("btnResetPass").Single())
            LoadUsers(ui, "jan.jansen@contoso.com", "anna.smit@contoso.com")
            ui.Click("btnAddUserResetPass")
            ui.Check("chkResetPassChangePassLogin")
            ui.SetText("txtResetPass", "Zomer2026!")
            ui.Click("btnResetPass")
            For Each mailAlias As String In {"jan.jansen", "anna.smit"}
                Assert.Equal("Zomer2026!", Value(ui, mailAlias, "Password"))
                ' ForceChangePassword follows the ticked box; the other two options are stored
                ' from whatever the form held, here True and False.
                Assert.Equal("True", Value(ui, mailAlias, "ForceChangePassword"))
                Assert.Equal("True", Value(ui, mailAlias, "PasswordNeverExpires"))
                Assert.Equal("False", Value(ui, mailAlias, "StrongPasswordRequired"))
            Next
            ui.Check("chkResetPassDisplayPass")
            ' A PasswordChar of ChrW(0) shows the text in clear; unticking display brings back the
            ' * mask.
            Assert.Equal(ChrW(0), ui.Ctl(Of TextBox)("txtResetPass").PasswordChar)
            ui.Check("chkResetPassDisplayPass", False)
            Assert.Equal("*"c, ui.Ctl(Of TextBox)("txtResetPass").PasswordChar)
            ui.Click("btnResetClear")
            Assert.Empty(ui.Items("lstResetIdentity"))
        End Using
    End Sub

    <Fact>
    Public Sub PasswordRulesKeepBadPasswordsFromTheTenant()
        Using ui As New Ui()
            LoadUsers(ui, "jan.jansen@contoso.com")
            ui.Click("btnAddUserResetPass")
            ' The three cases: six characters is below the minimum of eight, twenty-one is above
            ' the maximum of sixteen, and the alias is found inside the password whatever its
            ' case.
            For Each bad As String() In {({"Kort1!", "Password must require at least 8 characters!"}),
                                         ({"VeelTeLangWachtwoord1", "Password lenght is maximum 16 characters!"}),
                                         ({"xJan.Jansen1", "Password can't contain alias/username 'jan.jansen@contoso.com'"})}
                ui.SetText("txtResetPass", bad(0))
                Assert.Equal(bad(1), ui.Click("btnResetPass").Single())
            Next
            ui.Check("chkResetPassStrongPass", False)
            ui.SetText("txtResetPass", "alleenkleine1")
            ' Even with the strong option off, a password of only small letters and a digit is
            ' refused, and each refused password leaves the earlier stored one in place.
            Assert.Equal("Password does not meet complexity requirements!", ui.Click("btnResetPass").Single())
            Assert.Equal("Welkom01!", Value(ui, "jan.jansen", "Password"))
            ui.SetText("txtResetPass", "Klein1groot")
            ' Capitals, small letters and a digit pass without any symbol.
            ui.Click("btnResetPass")
            Assert.Equal("Klein1groot", Value(ui, "jan.jansen", "Password"))
            Assert.Equal("True", Value(ui, "jan.jansen", "StrongPasswordRequired"))
        End Using
    End Sub

    <Fact>
    Public Sub ForwardingIsEnabledWithOrWithoutACopyAndDisabled()
        Using ui As New Ui()
            Assert.Equal("No User or Forwarding SMTP address added!", ui.Click("btnFordwardApply").Single())
            LoadUsers(ui, "piet.devries@contoso.com")
            ui.Click("btnForwardAddIdentity")
            ui.SetText("txtForwardSMTP", "piet@home.example")
            ' Ticking the copy option stores DeliverToMailboxAndForward as True, and the output
            ' shows the address with an smtp: prefix added.
            ui.Check("chkForwardBothForwardMailbox")
            ui.Click("btnFordwardApply")
            Assert.Contains("smtp:piet@home.example", ui.Text("txtForwardOutput"))
            Assert.Equal("True", Value(ui, "piet.devries", "DeliverToMailboxAndForward"))
            ui.Check("chkForwardBothForwardMailbox", False)
            ui.Click("btnFordwardApply")
            Assert.Equal("False", Value(ui, "piet.devries", "DeliverToMailboxAndForward"))
            ui.Click("btnGetAllFordwards")
            ' The list of all forwards pads each user to a 60-character column before the address;
            ' the other user appears too, so it already forwards in the tenant data.
            Assert.Contains("piet.devries@contoso.com".PadRight(60) & "smtp:piet@home.example", ui.Text("txtForwardOutput"))
            Assert.Contains("jan.jansen@contoso.com", ui.Text("txtForwardOutput"))
            ui.Check("rdoForwardDisable")
            Assert.False(ui.Ctl(Of TextBox)("txtForwardSMTP").Enabled)
            ui.Click("btnFordwardApply")
            ' Disabling leaves ForwardingSmtpAddress without a value, and Tenant.Save writes no
            ' element for Nothing, so the element is null.
            Assert.Null(ui.Record("Recipient", "Alias", "piet.devries").Element("ForwardingSmtpAddress"))
        End Using
    End Sub

    <Fact>
    Public Sub GlobalSettingsChangeEveryUserAndTheDefaultRemoteDomain()
        Using ui As New Ui()
            ' No leaves the flag unchanged for one user; Yes then sets it for all four.
            ui.Click("btnGlobalPasswordExpireDisable", "No")
            Assert.Equal("False", Value(ui, "kees.bakker", "PasswordNeverExpires"))
            ui.Click("btnGlobalPasswordExpireDisable", "Yes")
            Assert.All({"jan.jansen", "piet.devries", "anna.smit", "kees.bakker"}, Sub(a) Assert.Equal("True", Value(ui, a, "PasswordNeverExpires")))
            ui.Click("btnGlobalPasswordExpireEnable", "Yes")
            Assert.All({"jan.jansen", "piet.devries", "anna.smit", "kees.bakker"}, Sub(a) Assert.Equal("False", Value(ui, a, "PasswordNeverExpires")))
            ui.Click("btnGlobalDisableForwarding", "Yes")
            ' The forwarding switch changes AutoForwardEnabled on the RemoteDomain named Default,
            ' not on any user.
            Assert.Equal("False", CStr(ui.Record("RemoteDomain", "Name", "Default").Element("AutoForwardEnabled")))
            ui.Click("btnGlobalEnableForwarding", "Yes")
            Assert.Equal("True", CStr(ui.Record("RemoteDomain", "Name", "Default").Element("AutoForwardEnabled")))
        End Using
    End Sub

    <Fact>
    Public Sub PurgeRemovesTheSelectedDeletedUsersForGood()
        Using ui As New Ui()
            Assert.Equal("No Mailbox(es) to Purge!", ui.Click("btnMoreActionsPurgeMailboxes").Single())
            ' Copies a deleted recipient under a new ObjectId and names that put one extra letter
            ' before the original alias, so the purge must match whole identities and remove only
            ' the selected entry.
            ui.EditTenant(Sub(doc)
                              Dim lookAlike As New XElement(doc.Root.Elements("Recipient").Single(Function(r) r.Element("Alias").Value = "ex.stagiair"))
                              lookAlike.Element("ObjectId").Value = Guid.NewGuid().ToString()
                              lookAlike.Element("Name").Value = "tex.stagiair"
                              lookAlike.Element("Alias").Value = "tex.stagiair"
                              lookAlike.Element("UserPrincipalName").Value = "tex.stagiair@contoso.com"
                              doc.Root.Add(lookAlike)
                          End Sub)
            ui.Click("btnMoreActionsGetMailboxes")
            Assert.Equal({"oud.medewerker@contoso.com", "ex.stagiair@contoso.com", "tex.stagiair@contoso.com"}, ui.Items("lstMoreActionsDeletedMailboxes"))
            ui.SelectItems("lstMoreActionsDeletedMailboxes", "ex.stagiair@contoso.com")
            ui.Click("btnMoreActionsPurgeMailboxes", "No")
            Assert.NotNull(ui.Record("Recipient", "Alias", "ex.stagiair"))
            ui.Click("btnMoreActionsPurgeMailboxes", "Yes")
            ' Only the selected entry goes; the look-alike stays in the list and the other deleted
            ' user stays in the tenant file.
            Assert.Equal({"oud.medewerker@contoso.com", "tex.stagiair@contoso.com"}, ui.Items("lstMoreActionsDeletedMailboxes"))
            Assert.Null(ui.Record("Recipient", "Alias", "ex.stagiair"))
            Assert.NotNull(ui.Record("Recipient", "Alias", "oud.medewerker"))
        End Using
    End Sub
End Class
