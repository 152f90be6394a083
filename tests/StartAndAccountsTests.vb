''' <summary>Jobs 1 to 5 and 29 to 32: the start, the saved admin accounts and the menus.</summary>
Public Class StartAndAccountsTests

    <Fact>
    Public Sub StartShowsTitleCountriesAndFolderRight()
        Using ui As New Ui(login:=False)
            ' The window title carries the version and the Beta mark.
            Assert.Equal("Office365Manager V1.0.0.0 Beta", ui.Form.Text)
            ' The location and country lists each hold 246 entries, with the country list starting
            ' at AFGHANISTAN.
            Assert.Equal(246, ui.Items("cmbUpdateUserLocation").Count)
            Assert.Equal(246, ui.Items("cmbUpdateUserCountry").Count)
            Assert.Equal("AFGHANISTAN", ui.Items("cmbUpdateUserCountry")(0))
            Assert.Equal("PublishingEditor", ui.Text("cmbFoldersAccessRights"))
        End Using
    End Sub

    ''' <summary>
    ''' The answers are passed on to any confirmation box that the save opens.
    ''' </summary>
    Private Shared Sub SaveAccount(ByVal ui As Ui, ByVal name As String, ByVal password As String, ByVal ParamArray answers As String())
        ui.SetText("cmbUserName", name)
        ui.SetText("txtPass", password)
        ui.Click("btnSaveAdminUsername", answers)
    End Sub

    <Fact>
    Public Sub SavedAccountIsEncryptedAndReadBackAtNextStart()
        Using ui As New Ui(login:=False)
            SaveAccount(ui, "first@contoso.com", "Secret1")
            Assert.Equal({"first@contoso.com"}, ui.Items("cmbUserName"))
        End Using
        ' The ini file is read only after the first window is disposed; neither the name nor the
        ' password may appear in it as plain text.
        Dim ini As String = IO.File.ReadAllText(Ui.IniFile)
        Assert.DoesNotContain("first@contoso.com", ini)
        Assert.DoesNotContain("Secret1", ini)
        ' keepIni stops the constructor deleting the ini file, so the account is loaded from disk
        ' at start.
        Using ui As New Ui(login:=False, keepIni:=True)
            Assert.Equal({"first@contoso.com"}, ui.Items("cmbUserName"))
            ' Selecting a saved name fills the password box with its decrypted password.
            ui.Ctl(Of ComboBox)("cmbUserName").SelectedIndex = 0
            Assert.Equal("Secret1", ui.Text("txtPass"))
        End Using
    End Sub

    <Fact>
    Public Sub SavingAnExistingNameAsksBeforeReplacingThePassword()
        Using ui As New Ui(login:=False)
            SaveAccount(ui, "first@contoso.com", "Secret1")
            ' Saving an existing name asks first: No keeps Secret1, and Yes on the next save
            ' replaces it with Other3.
            SaveAccount(ui, "first@contoso.com", "Other2", "No")
            SaveAccount(ui, "first@contoso.com", "Other3", "Yes")
            ' Messages holds only the last click's messages, so this is the question from the Yes
            ' save.
            Assert.Contains("allready exists", ui.Messages.Single())
            ' Replacing a password never adds a second entry.
            Assert.Equal(1, ui.Items("cmbUserName").Count)
            ' An empty name and an empty password are both refused with the same message.
            SaveAccount(ui, "", "x")
            Assert.Equal("No Username of Password entered!", ui.Messages.Single())
            SaveAccount(ui, "someone", "")
            Assert.Equal("No Username of Password entered!", ui.Messages.Single())
        End Using
        Using ui As New Ui(login:=False, keepIni:=True)
            ui.Ctl(Of ComboBox)("cmbUserName").SelectedIndex = 0
            Assert.Equal("Other3", ui.Text("txtPass"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteKeepsTheListPackedSoNamesAndPasswordsStayPaired()
        Using ui As New Ui(login:=False)
            ' Deleting with nothing saved or selected is refused.
            Assert.Equal("Nothing selected or nothing to delete!", ui.Click("btnDeleteAdminUsername").Single())
            SaveAccount(ui, "a@contoso.com", "PassA")
            SaveAccount(ui, "b@contoso.com", "PassB")
            SaveAccount(ui, "c@contoso.com", "PassC")
            ' Index 1 is the middle entry, b.
            ui.Ctl(Of ComboBox)("cmbUserName").SelectedIndex = 1
            ui.Click("btnDeleteAdminUsername", "No")
            Assert.Equal(3, ui.Items("cmbUserName").Count)
            ui.Click("btnDeleteAdminUsername", "Yes")
            ' After the deletion the list closes up, so c moves to index 1 and still pairs with
            ' PassC.
            Assert.Equal({"a@contoso.com", "c@contoso.com"}, ui.Items("cmbUserName"))
            ui.Ctl(Of ComboBox)("cmbUserName").SelectedIndex = 1
            Assert.Equal("PassC", ui.Text("txtPass"))
            ' A save after a deletion goes to the end; the restart below shows that the stored
            ' names and passwords stayed paired.
            SaveAccount(ui, "d@contoso.com", "PassD")
        End Using
        Using ui As New Ui(login:=False, keepIni:=True)
            Assert.Equal({"a@contoso.com", "c@contoso.com", "d@contoso.com"}, ui.Items("cmbUserName"))
            ui.Ctl(Of ComboBox)("cmbUserName").SelectedIndex = 2
            Assert.Equal("PassD", ui.Text("txtPass"))
        End Using
    End Sub

    <Fact>
    Public Sub SortOrdersNamesAndKeepsTheirPasswords()
        Using ui As New Ui(login:=False)
            SaveAccount(ui, "zed@contoso.com", "PassZ")
            SaveAccount(ui, "amy@contoso.com", "PassA")
            SaveAccount(ui, "max@contoso.com", "PassM")
            ' Sorting reorders the names and carries each password with its name, so zed at index
            ' 2 still gives PassZ.
            ui.Click("btnSortAdminUsername")
            Assert.Equal({"amy@contoso.com", "max@contoso.com", "zed@contoso.com"}, ui.Items("cmbUserName"))
            ui.Ctl(Of ComboBox)("cmbUserName").SelectedIndex = 2
            Assert.Equal("PassZ", ui.Text("txtPass"))
        End Using
    End Sub

    <Fact>
    Public Sub EncryptionRoundTripsAndNeedsTheSameKey()
        Dim sym As New Office365Manager.Encryption.Symmetric(Office365Manager.Encryption.Symmetric.Provider.Rijndael, True)
        Dim key As New Office365Manager.Encryption.Data("PASSPHRASE_HERE")
        Dim hex As String = sym.Encrypt(New Office365Manager.Encryption.Data("ünïcode & more than one block of text"), key).ToHex()
        ' 96 uppercase hex digits is 48 bytes, three 16-byte blocks, so the text spans more than
        ' one block.
        Assert.Matches("^[0-9A-F]{96}$", hex)
        Dim cipher As New Office365Manager.Encryption.Data With {.Hex = hex}
        Assert.Equal("ünïcode & more than one block of text", sym.Decrypt(cipher, key).Text)
        ' Decrypting with a different key must throw rather than return the text.
        Assert.ThrowsAny(Of Exception)(Function() sym.Decrypt(cipher, New Office365Manager.Encryption.Data("OTHER")).Text = "ünïcode & more than one block of text")
    End Sub

    <Fact>
    Public Sub CsvSeparatorIsTheOneThatSplitsTheHeader()
        Dim file As String = IO.Path.GetTempFileName()
        Dim csv As New Office365Manager.CsvNaarExcel()
        ' The quoted "a,b" is a single field, so only semicolons split the header, into three
        ' fields; the comma-separated data line does not decide the result.
        IO.File.WriteAllText(file, """a,b"";c;d" & vbLf & "1,2,3")
        Assert.Equal(";", csv.ControlleerCVSScheidingsTeken(file))
        IO.File.WriteAllText(file, """a;b;c"",d" & vbLf)
        ' Semicolons inside quotes are ignored, so the comma is chosen.
        Assert.Equal(",", csv.ControlleerCVSScheidingsTeken(file))
        IO.File.Delete(file)
        ' For a file that no longer exists, the comma is returned.
        Assert.Equal(",", csv.ControlleerCVSScheidingsTeken(file))
    End Sub

    <Fact>
    Public Sub DebugHelpAboutAndQuitMenus()
        Using ui As New Ui(login:=False)
            ui.Click("DebugToolStripMenuItem")
            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) f.Name = "debug" AndAlso f.Visible)
            ui.Click("ViewHelpToolStripMenuItem")
            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) f.Name = "Help" AndAlso f.Visible)
            ' The About box is answered automatically, and its labels are joined into one message.
            Dim about As String = ui.Click("AboutToolStripMenuItem").Single()
            Assert.Contains("Office365Manager", about)
            Assert.Contains("Version 1.0.0.0", about)
            Assert.Contains("Copyright © Office365Manager", about)
            Assert.Contains("+31 (0)10 5550100", about)
            ui.Click("QuitToolStripMenuItem")
            ' Quit hides the main window and closes the debug window.
            Assert.False(ui.Form.Visible)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.Name = "debug")
        End Using
    End Sub
End Class
