' Stand-in for Office 365 (part of the stand-in for Windows PowerShell, see Api.vb): the Exchange
' Online and MSOnline cmdlets that the program's scripts call, with only the parameters it passes,
' working on the tenant file.
Imports System.Collections

Namespace System.Management.Automation

    Partial Friend Class Cmdlets
        Private Shared ReadOnly Mailboxes As String() = {"UserMailbox", "SharedMailbox"}
        Private Shared ReadOnly Users As String() = {"UserMailbox", "User"}
        Private Shared ReadOnly Groups As String() = {"MailUniversalSecurityGroup", "MailUniversalDistributionGroup"}
        Private Const Self As String = "NT AUTHORITY\SELF"
        Private Shared ReadOnly MsolProperties As String() = {"UserPrincipalName", "ObjectId", "isLicensed", "FirstName", "LastName", "DisplayName", "Title", "Department", "Office", "PhoneNumber", "MobilePhone", "Fax", "StreetAddress", "PostalCode", "City", "State", "Country", "UsageLocation", "PasswordNeverExpires", "StrongPasswordRequired"}
        Private Shared ReadOnly ContactFields As String() = {"FirstName", "LastName", "DisplayName", "Title", "Department", "Office", "Phone", "MobilePhone", "Fax", "StreetAddress", "City", "StateOrProvince", "PostalCode", "CountryOrRegion", "Company", "Manager"}
        Private Shared ReadOnly MailboxProperties As String() = {"Identity", "Name", "Alias", "DisplayName", "UserPrincipalName", "PrimarySmtpAddress", "EmailAddresses", "RecipientTypeDetails", "ForwardingSmtpAddress", "DeliverToMailboxAndForward", "GrantSendOnBehalfTo", "ProhibitSendQuota", "ProhibitSendReceiveQuota", "IssueWarningQuota", "HiddenFromAddressListsEnabled"}
        Private Shared ReadOnly GroupProperties As String() = {"Identity", "Name", "DisplayName", "PrimarySmtpAddress", "RecipientTypeDetails", "HiddenFromAddressListsEnabled"}
        Private Shared ReadOnly MailContactProperties As String() = {"Identity", "Name", "Alias", "DisplayName", "ExternalEmailAddress", "PrimarySmtpAddress", "EmailAddresses"}
        ''' <summary>Exchange's names for what MSOnline stores under another name.</summary>
        Private Shared ReadOnly ExchangeNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"Phone", "PhoneNumber"}, {"StateOrProvince", "State"}, {"CountryOrRegion", "Country"}, {"SKUAssigned", "isLicensed"}}

        Private Shared Sub AddOffice365()
            Const X As String = "exchange"
            Const M As String = "msol"
            Add("Get-MsolUser", "UserPrincipalName !ReturnDeletedUsers SearchString", "", AddressOf GetMsolUser, M)
            Add("Set-MsolUser", "UserPrincipalName " & String.Join(" ", MsolProperties.Skip(3)), "", AddressOf SetMsolUser, M)
            Add("Remove-MsolUser", "ObjectId !RemoveFromRecycleBin !Force", "", AddressOf RemoveMsolUser, M)
            Add("Set-MsolUserPassword", "UserPrincipalName NewPassword ForceChangePassword", "", AddressOf SetMsolUserPassword, M)
            Add("Set-MsolUserPrincipalName", "UserPrincipalName NewUserPrincipalName", "", AddressOf SetMsolUserPrincipalName, M)
            Add("Get-Mailbox", "Identity RecipientTypeDetails ResultSize", "Identity", AddressOf GetMailbox, X)
            Add("Set-Mailbox", "Identity EmailAddresses WindowsEmailAddress ForwardingSmtpAddress DeliverToMailboxAndForward GrantSendOnBehalfTo ProhibitSendReceiveQuota ProhibitSendQuota IssueWarningQuota !Confirm", "Identity", AddressOf SetMailbox, X)
            Add("New-Mailbox", "Name Alias PrimarySmtpAddress !Shared", "Name", AddressOf NewMailbox, X)
            ' The Remove cmdlets here take -Confirm but never prompt, whereas Exchange Online asks
            ' for confirmation unless -Confirm:$false is passed.
            Add("Remove-Mailbox", "Identity !Confirm", "Identity", AddressOf RemoveRecipient, X)
            Add("Get-MailboxStatistics", "Identity", "Identity", AddressOf GetMailboxStatistics, X)
            Add("Get-MailboxPermission", "Identity", "Identity", Function(c) GetPermissions(c, "MailboxPermission"), X)
            Add("Add-MailboxPermission", "Identity User AccessRights InheritanceType AutoMapping", "Identity", Function(c) AddPermission(c, "MailboxPermission", "User"), X)
            Add("Remove-MailboxPermission", "Identity User AccessRights !Confirm", "Identity", Function(c) RemovePermission(c, "MailboxPermission", "User"), X)
            Add("Get-RecipientPermission", "Identity", "Identity", Function(c) GetPermissions(c, "RecipientPermission"), X)
            Add("Add-RecipientPermission", "Identity Trustee AccessRights !Confirm", "Identity", Function(c) AddPermission(c, "RecipientPermission", "Trustee"), X)
            Add("Remove-RecipientPermission", "Identity Trustee AccessRights !Confirm", "Identity", Function(c) RemovePermission(c, "RecipientPermission", "Trustee"), X)
            Add("Get-AcceptedDomain", "", "", Function(c) c.Tenant.OfKind("AcceptedDomain").Select(Function(d) View(c, d, "Name", "DomainName", "DomainType", "Default")).ToList(), X)
            Add("Set-RemoteDomain", "Identity AutoForwardEnabled", "Identity", AddressOf SetRemoteDomain, X)
            Add("Get-DistributionGroup", "Identity RecipientTypeDetails", "Identity", AddressOf GetDistributionGroup, X)
            Add("New-DistributionGroup", "Name Type PrimarySmtpAddress", "Name", AddressOf NewDistributionGroup, X)
            Add("Set-DistributionGroup", "Identity HiddenFromAddressListsEnabled", "Identity", AddressOf SetDistributionGroup, X)
            Add("Remove-DistributionGroup", "Identity !Confirm", "Identity", AddressOf RemoveRecipient, X)
            Add("Get-DistributionGroupMember", "Identity", "Identity", AddressOf GetDistributionGroupMember, X)
            Add("Add-DistributionGroupMember", "Identity Member", "Identity", Function(c) ChangeMember(c, True), X)
            Add("Remove-DistributionGroupMember", "Identity Member !Confirm", "Identity", Function(c) ChangeMember(c, False), X)
            Add("Get-MailboxFolderStatistics", "Identity", "Identity", AddressOf GetMailboxFolderStatistics, X)
            Add("Get-MailboxFolderPermission", "Identity", "Identity", AddressOf GetMailboxFolderPermission, X)
            Add("Add-MailboxFolderPermission", "Identity User AccessRights", "Identity", Function(c) ChangeFolderPermission(c, "add"), X)
            Add("Set-MailboxFolderPermission", "Identity User AccessRights", "Identity", Function(c) ChangeFolderPermission(c, "set"), X)
            Add("Remove-MailboxFolderPermission", "Identity User !Confirm", "Identity", Function(c) ChangeFolderPermission(c, "remove"), X)
            Add("Get-MessageTrace", "SenderAddress RecipientAddress StartDate EndDate", "", AddressOf GetMessageTrace, X)
            Add("Get-User", "Identity ResultSize", "Identity", Function(c) Found(c, Users).Select(Function(r) View(c, r, {"Identity", "Name", "UserPrincipalName"}.Concat(ContactFields).Concat({"SKUAssigned", "RecipientTypeDetails"}).ToArray())).ToList(), X)
            Add("Set-User", "Identity " & String.Join(" ", ContactFields), "Identity", Function(c) SetFields(c, Users), X)
            Add("Get-Contact", "Identity", "Identity", Function(c) Found(c, "MailContact").Select(Function(r) View(c, r, {"Identity", "Name"}.Concat(ContactFields).ToArray())).ToList(), X)
            Add("Set-Contact", "Identity " & String.Join(" ", ContactFields), "Identity", Function(c) SetFields(c, "MailContact"), X)
            Add("Get-MailContact", "Identity", "Identity", Function(c) Found(c, "MailContact").Select(Function(r) View(c, r, MailContactProperties)).ToList(), X)
            Add("New-MailContact", "Name DisplayName ExternalEmailAddress", "Name", AddressOf NewMailContact, X)
        End Sub

        ''' <summary>A copy of a record with the given properties, under the names the caller reads.</summary>
        Private Shared Function View(ByVal c As CmdCall, ByVal r As PSObj, ByVal ParamArray names As String()) As PSObj
            Dim result As New PSObj(r.Kind)
            For Each name As String In names
                Select Case name
                    Case "Identity" : result(name) = r("Name")
                    Case "PrimarySmtpAddress" : result(name) = Tenant.PrimarySmtp(r)
                    Case "EmailAddresses" : result(name) = New List(Of Object)(r.List(name))
                    Case "GrantSendOnBehalfTo" : result(name) = r.List(name).Select(Function(id) CObj(TrusteeName(c, id.ToString()))).ToList()
                    Case "ProhibitSendQuota", "ProhibitSendReceiveQuota", "IssueWarningQuota", "TotalItemSize" : result(name) = Size(r(name))
                    Case Else : result(name) = r(If(ExchangeNames.ContainsKey(name), ExchangeNames(name), name))
                End Select
            Next
            Return result
        End Function

        ''' <summary>A size as Exchange shows it: "4.75 GB (5,100,273,664 bytes)".</summary>
        Private Shared Function Size(ByVal value As Object) As String
            If value Is Nothing Then Return "Unlimited"
            Dim bytes As Long = CLng(value)
            ' Units stop at GB, so a terabyte shows as 1024 GB here, whereas Exchange moves on to
            ' TB.
            Dim units As String() = {"B", "KB", "MB", "GB"}
            Dim unit As Integer = 0
            Dim amount As Double = bytes
            While amount >= 1024 AndAlso unit < 3
                amount /= 1024
                unit += 1
            End While
            Return Math.Round(amount, 3).ToString("0.###", Globalization.CultureInfo.InvariantCulture) & " " & units(unit) & " (" & bytes.ToString("N0", Globalization.CultureInfo.InvariantCulture) & " bytes)"
        End Function

        ''' <summary>The Identity's recipient of the given types, else all of them; -RecipientTypeDetails
        ''' narrows the types.</summary>
        Private Shared Function Found(ByVal c As CmdCall, ByVal ParamArray types As String()) As IEnumerable(Of PSObj)
            If c.Has("RecipientTypeDetails") Then types = types.Where(Function(t) t.Equals(c.Text("RecipientTypeDetails"), StringComparison.OrdinalIgnoreCase)).ToArray()
            If c.Has("Identity") Then Return {c.Tenant.Find(c.Required("Identity"), types)}
            Return c.Tenant.Recipients(types)
        End Function

        Private Shared Function ById(ByVal c As CmdCall, ByVal id As String) As PSObj
            Return c.Tenant.OfKind("Recipient").FirstOrDefault(Function(r) r.Text("ObjectId") = id)
        End Function

        ''' <summary>How a trustee shows: its user name, or the name of a group; SELF as it is.</summary>
        Private Shared Function TrusteeName(ByVal c As CmdCall, ByVal id As String) As String
            Dim r As PSObj = ById(c, id)
            If r Is Nothing Then Return id
            Return If(r.Text("UserPrincipalName") <> "", r.Text("UserPrincipalName"), r.Text("Name"))
        End Function

        Private Shared Sub CheckFree(ByVal c As CmdCall, ByVal ParamArray identities As String())
            For Each identity As String In identities.Where(Function(i) Not String.IsNullOrEmpty(i))
                If c.Tenant.Recipients().Any(Function(r) Tenant.Matches(r, identity)) Then Throw New CmdletError("The name or address """ & identity & """ is already being used. Please try another one.")
            Next
        End Sub

        Private Shared Sub CheckDomain(ByVal c As CmdCall, ByVal address As String)
            Dim domain As String = address.Substring(address.IndexOf("@"c) + 1)
            If Not address.Contains("@") OrElse Not c.Tenant.OfKind("AcceptedDomain").Any(Function(d) d.Text("Name").Equals(domain, StringComparison.OrdinalIgnoreCase)) Then Throw New CmdletError("The domain of '" & address & "' isn't an accepted domain for your organization.")
        End Sub

        ' ---------------------------------------------------------------- MSOnline

        Private Shared Function GetMsolUser(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim found As IEnumerable(Of PSObj)
            If c.Flag("ReturnDeletedUsers") Then
                Dim search As String = c.Text("SearchString")
                found = c.Tenant.OfKind("Recipient").Where(Function(r) r.Flag("IsDeleted") AndAlso (r.Text("UserPrincipalName").StartsWith(search, StringComparison.OrdinalIgnoreCase) OrElse r.Text("DisplayName").StartsWith(search, StringComparison.OrdinalIgnoreCase)))
            ElseIf c.Has("UserPrincipalName") Then
                found = {MsolFind(c, c.Required("UserPrincipalName"))}
            Else
                ' Without a UserPrincipalName this returns every user, whereas MSOnline's
                ' Get-MsolUser returns at most 500 unless -All or -MaxResults is given.
                found = c.Tenant.Recipients(Users)
            End If
            Return found.Select(Function(r) View(c, r, MsolProperties)).ToList()
        End Function

        Private Shared Function MsolFind(ByVal c As CmdCall, ByVal upn As Object) As PSObj
            Dim text As String = ToText(upn)
            Dim found As PSObj = c.Tenant.Recipients(Users).FirstOrDefault(Function(r) r.Text("UserPrincipalName").Equals(text, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Throw New CmdletError("User Not Found.  User: " & text & ".")
            Return found
        End Function

        Private Shared Function SetMsolUser(ByVal c As CmdCall) As IEnumerable(Of Object)
            For Each upn As Object In c.PerItem("UserPrincipalName")
                Try
                    Dim user As PSObj = MsolFind(c, upn)
                    If c.Has("UsageLocation") AndAlso Not Global.System.Text.RegularExpressions.Regex.IsMatch(c.Text("UsageLocation"), "^[A-Za-z]{2}$") Then Throw New CmdletError("Invalid value for parameter.  Parameter Name: UsageLocation.")
                    For Each name As String In MsolProperties.Skip(3).Where(AddressOf c.Has)
                        user(name) = If(name.EndsWith("Required") OrElse name.EndsWith("Expires"), CObj(c.Flag(name)), If(c.Text(name) = "", Nothing, c.Text(name)))
                    Next
                    c.Tenant.Changed = True
                Catch ex As CmdletError
                    Console.Error.WriteLine("Set-MsolUser : " & ex.Message)
                End Try
            Next
            Return New Object() {}
        End Function

        Private Shared Function RemoveMsolUser(ByVal c As CmdCall) As IEnumerable(Of Object)
            ' -Force is accepted but never read, and nothing prompts, whereas MSOnline's
            ' Remove-MsolUser asks for confirmation unless -Force is given.
            Dim id As String = ToText(c.Required("ObjectId"))
            Dim user As PSObj = c.Tenant.OfKind("Recipient").FirstOrDefault(Function(r) r.Text("ObjectId").Equals(id, StringComparison.OrdinalIgnoreCase) AndAlso r.Flag("IsDeleted") = c.Flag("RemoveFromRecycleBin"))
            If user Is Nothing Then Throw New CmdletError("User Not Found.  User: " & id & ".")
            If c.Flag("RemoveFromRecycleBin") Then
                c.Tenant.Remove(c.Tenant.Records.Where(Function(r) r Is user OrElse r.Text("Mailbox") = id OrElse r.Text("Trustee") = id))
            Else
                user("IsDeleted") = True
                c.Tenant.Changed = True
            End If
            Return New Object() {}
        End Function

        Private Shared Function SetMsolUserPassword(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim user As PSObj = MsolFind(c, c.Required("UserPrincipalName"))
            ' NewPassword is required here and nothing is returned, whereas MSOnline assigns a
            ' random password when none is given and writes the password it set to the pipeline.
            user("Password") = ToText(c.Required("NewPassword"))
            user("ForceChangePassword") = c.Flag("ForceChangePassword")
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        Private Shared Function SetMsolUserPrincipalName(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim user As PSObj = MsolFind(c, c.Required("UserPrincipalName"))
            Dim upn As String = ToText(c.Required("NewUserPrincipalName"))
            CheckDomain(c, upn)
            If c.Tenant.Recipients().Any(Function(r) r IsNot user AndAlso Tenant.Matches(r, upn)) Then Throw New CmdletError("The user principal name " & upn & " is already used by another user.")
            user("UserPrincipalName") = upn
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        ' ---------------------------------------------------------------- Mailboxes

        Private Shared Function GetMailbox(ByVal c As CmdCall) As IEnumerable(Of Object)
            ' ResultSize is accepted but ignored here and in Get-User, so every match comes back,
            ' whereas Exchange Online returns at most 1000 by default and warns when more exist.
            Return Found(c, Mailboxes).Select(Function(r) View(c, r, MailboxProperties)).ToList()
        End Function

        Private Shared Function SetMailbox(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim mailbox As PSObj = c.Tenant.Find(c.Required("Identity"), Mailboxes)
            If c.Has("EmailAddresses") Then
                Dim value As Object = c.Value("EmailAddresses")
                Dim addresses As List(Of Object) = mailbox.List("EmailAddresses")
                If TypeOf value Is IDictionary Then
                    Dim changes As IDictionary = DirectCast(value, IDictionary)
                    For Each address As Object In Items(changes("remove"))
                        Dim existing As Object = addresses.FirstOrDefault(Function(a) Tenant.Matches(PSObj.Make("", "EmailAddresses", New List(Of Object) From {a}), ToText(address)))
                        If existing Is Nothing Then Throw New CmdletError("The address '" & ToText(address) & "' isn't in the list of addresses.")
                        If existing.ToString().StartsWith("SMTP:", StringComparison.Ordinal) Then Throw New CmdletError("The primary SMTP address can't be removed.")
                        addresses.Remove(existing)
                    Next
                    ' Addresses added through the "add" key are not checked here for an accepted
                    ' domain or for use by another recipient, unlike the full replacement below,
                    ' whereas Exchange Online checks added proxy addresses as well.
                    addresses.AddRange(Items(changes("add")).Select(Function(a) WithPrefix(a)))
                Else
                    Dim replaced As List(Of Object) = Items(value).Select(Function(a) WithPrefix(a)).ToList()
                    If Enumerable.Count(replaced, Function(a) a.ToString().StartsWith("SMTP:", StringComparison.Ordinal)) <> 1 Then Throw New CmdletError("The e-mail addresses must hold exactly one primary SMTP address.")
                    For Each address As Object In replaced.Where(Function(a) a.ToString().StartsWith("smtp:", StringComparison.OrdinalIgnoreCase))
                        CheckDomain(c, address.ToString().Substring(5))
                        If c.Tenant.Recipients().Any(Function(r) r IsNot mailbox AndAlso Tenant.Matches(r, address.ToString().Substring(5))) Then Throw New CmdletError("The proxy address """ & address.ToString() & """ is already being used.")
                    Next
                    mailbox("EmailAddresses") = replaced
                End If
            End If
            If c.Has("WindowsEmailAddress") Then
                Dim address As String = ToText(c.Required("WindowsEmailAddress"))
                Dim addresses As List(Of Object) = mailbox.List("EmailAddresses")
                Dim rest As List(Of Object) = addresses.Where(Function(a) Not a.ToString().Substring(a.ToString().IndexOf(":"c) + 1).Equals(address, StringComparison.OrdinalIgnoreCase)).Select(Function(a) CObj(If(a.ToString().StartsWith("SMTP:", StringComparison.Ordinal), "smtp:" & a.ToString().Substring(5), a))).ToList()
                rest.Insert(0, "SMTP:" & address)
                mailbox("EmailAddresses") = rest
            End If
            If c.Has("ForwardingSmtpAddress") Then mailbox("ForwardingSmtpAddress") = If(c.Value("ForwardingSmtpAddress") Is Nothing, Nothing, "smtp:" & c.Text("ForwardingSmtpAddress"))
            If c.Has("DeliverToMailboxAndForward") Then mailbox("DeliverToMailboxAndForward") = c.Flag("DeliverToMailboxAndForward")
            If c.Has("GrantSendOnBehalfTo") Then mailbox("GrantSendOnBehalfTo") = Items(c.Value("GrantSendOnBehalfTo")).Select(Function(t) CObj(c.Tenant.Find(t).Text("ObjectId"))).ToList()
            For Each quota As String In {"ProhibitSendReceiveQuota", "ProhibitSendQuota", "IssueWarningQuota"}.Where(AddressOf c.Has)
                mailbox(quota) = CLng(c.Value(quota))
            Next
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        Private Shared Function WithPrefix(ByVal address As Object) As Object
            Dim text As String = ToText(address)
            Return If(text.Contains(":"), text, "smtp:" & text)
        End Function

        ''' <summary>A new recipient of the given type, once its names and address are free and its
        ''' domain is accepted.</summary>
        Private Shared Function NewRecipient(ByVal c As CmdCall, ByVal type As String, ByVal name As String, ByVal aliasName As String, ByVal address As String) As PSObj
            If address = "" Then address = aliasName & "@" & c.Tenant.OfKind("AcceptedDomain").First(Function(d) d.Flag("Default")).Text("Name")
            If type <> "MailContact" Then CheckDomain(c, address)
            CheckFree(c, name, aliasName, address)
            Dim r As PSObj = PSObj.Make("Recipient", "ObjectId", Guid.NewGuid().ToString(), "RecipientTypeDetails", type, "Name", name, "Alias", aliasName, "DisplayName", If(c.Text("DisplayName") = "", name, c.Text("DisplayName")),
                                        "EmailAddresses", New List(Of Object) From {"SMTP:" & address})
            c.Tenant.Add(r)
            Return r
        End Function

        Private Shared Function NewMailbox(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim name As String = ToText(c.Required("Name"))
            Dim mailbox As PSObj = NewRecipient(c, If(c.Flag("Shared"), "SharedMailbox", "UserMailbox"), name, If(c.Text("Alias") = "", name.Replace(" ", ""), c.Text("Alias")), c.Text("PrimarySmtpAddress"))
            mailbox("ProhibitSendQuota") = CLng(49.5 * 1024 ^ 3)
            mailbox("ProhibitSendReceiveQuota") = CLng(50 * 1024 ^ 3)
            mailbox("IssueWarningQuota") = CLng(49 * 1024 ^ 3)
            mailbox("TotalItemSize") = 0L
            mailbox("ItemCount") = 0L
            ' A new mailbox gets only these four folders here, whereas an Exchange Online mailbox
            ' also has others, such as Deleted Items and Drafts, that Get-MailboxFolderStatistics
            ' would list.
            For Each folder As String() In {({"/Inbox", "Inbox"}), ({"/Calendar", "Calendar"}), ({"/Contacts", "Contacts"}), ({"/Sent Items", "SentItems"})}
                c.Tenant.Add(PSObj.Make("Folder", "Mailbox", mailbox("ObjectId"), "FolderPath", folder(0), "FolderType", folder(1), "ItemsInFolder", 0L))
                c.Tenant.Add(PSObj.Make("FolderPermission", "Mailbox", mailbox("ObjectId"), "FolderPath", folder(0), "Trustee", "Default", "AccessRights", If(folder(1) = "Calendar", "AvailabilityOnly", "None")))
                c.Tenant.Add(PSObj.Make("FolderPermission", "Mailbox", mailbox("ObjectId"), "FolderPath", folder(0), "Trustee", "Anonymous", "AccessRights", "None"))
            Next
            Return {View(c, mailbox, MailboxProperties)}
        End Function

        ''' <summary>Removes a mailbox or a group, with the permissions and folders that hang on it.</summary>
        Private Shared Function RemoveRecipient(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim r As PSObj = c.Tenant.Find(c.Required("Identity"), If(c.Info.Name = "Remove-Mailbox", Mailboxes, Groups))
            Dim id As String = r.Text("ObjectId")
            ' The record and everything that hangs on it are deleted at once, whereas Exchange
            ' Online soft-deletes a removed mailbox so that it can be restored for a time.
            c.Tenant.Remove(c.Tenant.Records.Where(Function(x) x Is r OrElse x.Text("Mailbox") = id OrElse x.Text("Trustee") = id))
            For Each other As PSObj In c.Tenant.OfKind("Recipient")
                other.List("Members").Remove(id)
                other.List("GrantSendOnBehalfTo").Remove(id)
            Next
            Return New Object() {}
        End Function

        Private Shared Function GetMailboxStatistics(ByVal c As CmdCall) As IEnumerable(Of Object)
            Return c.PerItem("Identity").Select(Function(identity) View(c, c.Tenant.Find(identity, Mailboxes), "DisplayName", "TotalItemSize", "ItemCount")).ToList()
        End Function

        ' ---------------------------------------------------------------- Permissions

        ''' <summary>The mailbox's own SELF entry, then what was granted on it.</summary>
        Private Shared Function GetPermissions(ByVal c As CmdCall, ByVal kind As String) As IEnumerable(Of Object)
            Dim mailbox As PSObj = c.Tenant.Find(c.Required("Identity"))
            Dim grants As New List(Of PSObj) From {PSObj.Make(kind, "Trustee", Self, "AccessRights", If(kind = "MailboxPermission", "FullAccess, ReadPermission", "SendAs"))}
            grants.AddRange(c.Tenant.OfKind(kind).Where(Function(p) p.Text("Mailbox") = mailbox.Text("ObjectId")))
            Return grants.Select(Function(p) PermissionView(c, mailbox, p)).ToList()
        End Function

        Private Shared Function PermissionView(ByVal c As CmdCall, ByVal mailbox As PSObj, ByVal p As PSObj) As PSObj
            Dim view As New PSObj(p.Kind)
            Dim rights As List(Of Object) = p.Text("AccessRights").Split({", "}, StringSplitOptions.None).Cast(Of Object).ToList()
            view("Identity") = mailbox("Name")
            If p.Kind = "MailboxPermission" Then
                view("User") = TrusteeName(c, p.Text("Trustee"))
                view("AccessRights") = rights
                view("IsInherited") = False
                view("Deny") = False
            Else
                view("Trustee") = TrusteeName(c, p.Text("Trustee"))
                view("AccessControlType") = "Allow"
                view("AccessRights") = rights
                view("IsInherited") = False
                view("InheritanceType") = "None"
            End If
            Return view
        End Function

        Private Shared Function FindGrant(ByVal c As CmdCall, ByVal kind As String, ByVal mailbox As PSObj, ByVal trustee As PSObj) As PSObj
            Return c.Tenant.OfKind(kind).FirstOrDefault(Function(p) p.Text("Mailbox") = mailbox.Text("ObjectId") AndAlso p.Text("Trustee") = trustee.Text("ObjectId") AndAlso p.Text("AccessRights").Equals(c.Text("AccessRights"), StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Grants a right once; granting it again only updates the automapping.</summary>
        Private Shared Function AddPermission(ByVal c As CmdCall, ByVal kind As String, ByVal trusteeParameter As String) As IEnumerable(Of Object)
            Dim mailbox As PSObj = c.Tenant.Find(c.Required("Identity"), Mailboxes)
            Dim trustee As PSObj = c.Tenant.Find(c.Required(trusteeParameter))
            Dim rights As String = ToText(c.Required("AccessRights"))
            ' Both permission kinds accept FullAccess or SendAs here, whereas Exchange Online's
            ' Add-RecipientPermission takes only SendAs and Add-MailboxPermission takes other
            ' rights too, such as ReadPermission.
            If Not {"FullAccess", "SendAs"}.Contains(rights, StringComparer.OrdinalIgnoreCase) Then Throw New ParameterBindingException("Cannot bind parameter 'AccessRights'. Cannot convert value """ & rights & """.")
            Dim grant As PSObj = FindGrant(c, kind, mailbox, trustee)
            Dim isNew As Boolean = grant Is Nothing
            If isNew Then
                grant = New PSObj(kind)
                grant("Mailbox") = mailbox("ObjectId")
                grant("Trustee") = trustee("ObjectId")
                grant("AccessRights") = If(rights.Equals("SendAs", StringComparison.OrdinalIgnoreCase), "SendAs", "FullAccess")
                c.Tenant.Add(grant)
            End If
            If kind = "MailboxPermission" Then grant("AutoMapping") = Not c.Has("AutoMapping") OrElse c.Flag("AutoMapping")
            c.Tenant.Changed = True
            If Not isNew Then Console.Error.WriteLine("WARNING: " & trustee.Text("Name") & " already has " & rights & " on " & mailbox.Text("Name") & ".")
            Return If(isNew, {CObj(PermissionView(c, mailbox, grant))}, New Object() {})
        End Function

        Private Shared Function RemovePermission(ByVal c As CmdCall, ByVal kind As String, ByVal trusteeParameter As String) As IEnumerable(Of Object)
            Dim mailbox As PSObj = c.Tenant.Find(c.Required("Identity"), Mailboxes)
            Dim trustee As PSObj = c.Tenant.Find(c.Required(trusteeParameter))
            c.Required("AccessRights")
            Dim grant As PSObj = FindGrant(c, kind, mailbox, trustee)
            If grant Is Nothing Then Throw New CmdletError("Can't remove the access control entry on the object """ & mailbox.Text("Name") & """ for account """ & trustee.Text("Name") & """ because the ACE doesn't exist on the object.")
            c.Tenant.Remove({grant})
            Return New Object() {}
        End Function

        Private Shared Function SetRemoteDomain(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim name As String = ToText(c.Required("Identity"))
            Dim domain As PSObj = c.Tenant.OfKind("RemoteDomain").FirstOrDefault(Function(d) d.Text("Name").Equals(name, StringComparison.OrdinalIgnoreCase))
            If domain Is Nothing Then Throw New CmdletError("The operation couldn't be performed because object '" & name & "' couldn't be found.")
            If c.Has("AutoForwardEnabled") Then domain("AutoForwardEnabled") = c.Flag("AutoForwardEnabled")
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        ' ---------------------------------------------------------------- Groups

        Private Shared Function GetDistributionGroup(ByVal c As CmdCall) As IEnumerable(Of Object)
            Return Found(c, Groups).Select(Function(r) View(c, r, GroupProperties)).ToList()
        End Function

        Private Shared Function NewDistributionGroup(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim name As String = ToText(c.Required("Name"))
            Dim group As PSObj = NewRecipient(c, If(c.Text("Type").Equals("Security", StringComparison.OrdinalIgnoreCase), "MailUniversalSecurityGroup", "MailUniversalDistributionGroup"), name, name.Replace(" ", ""), c.Text("PrimarySmtpAddress"))
            group("Members") = New List(Of Object)
            group("HiddenFromAddressListsEnabled") = False
            Return {View(c, group, GroupProperties)}
        End Function

        Private Shared Function SetDistributionGroup(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim group As PSObj = c.Tenant.Find(c.Required("Identity"), Groups)
            If c.Has("HiddenFromAddressListsEnabled") Then group("HiddenFromAddressListsEnabled") = c.Flag("HiddenFromAddressListsEnabled")
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        Private Shared Function GetDistributionGroupMember(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim group As PSObj = c.Tenant.Find(c.Required("Identity"), Groups)
            Return group.List("Members").Select(Function(id) ById(c, id.ToString())).Where(Function(r) r IsNot Nothing).Select(Function(r) View(c, r, "Name", "DisplayName", "PrimarySmtpAddress", "RecipientTypeDetails")).ToList()
        End Function

        Private Shared Function ChangeMember(ByVal c As CmdCall, ByVal add As Boolean) As IEnumerable(Of Object)
            Dim group As PSObj = c.Tenant.Find(c.Required("Identity"), Groups)
            Dim member As PSObj = c.Tenant.Find(c.Required("Member"))
            Dim members As List(Of Object) = group.List("Members")
            Dim id As String = member.Text("ObjectId")
            If add = members.Contains(id) Then Throw New CmdletError("The recipient " & member.Text("Name") & If(add, " is already a member of the group ", " isn't a member of the group ") & group.Text("Name") & ".")
            If add Then members.Add(id) Else members.Remove(id)
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        ' ---------------------------------------------------------------- Folders

        Private Shared Function GetMailboxFolderStatistics(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim mailbox As PSObj = c.Tenant.Find(c.Required("Identity"), Mailboxes)
            Return c.Tenant.OfKind("Folder").Where(Function(f) f.Text("Mailbox") = mailbox.Text("ObjectId")).Select(Function(f) PSObj.Make("MailboxFolder", "Name", f.Text("FolderPath").Substring(f.Text("FolderPath").LastIndexOf("/"c) + 1), "FolderPath", f("FolderPath"), "FolderType", f("FolderType"), "ItemsInFolder", f("ItemsInFolder"))).ToList()
        End Function

        ''' <summary>The folder named by "mailbox:\Folder\Sub", as its mailbox and path.</summary>
        Private Shared Function FindFolder(ByVal c As CmdCall) As PSObj
            Dim identity As String = ToText(c.Required("Identity"))
            Dim colon As Integer = identity.IndexOf(":"c)
            If colon < 0 Then Throw New CmdletError("The operation couldn't be performed because '" & identity & "' couldn't be found.")
            Dim mailbox As PSObj = c.Tenant.Find(identity.Substring(0, colon), Mailboxes)
            Dim path As String = "/" & identity.Substring(colon + 1).Replace("\", "/").Trim("/"c)
            Dim folder As PSObj = c.Tenant.OfKind("Folder").FirstOrDefault(Function(f) f.Text("Mailbox") = mailbox.Text("ObjectId") AndAlso f.Text("FolderPath").Equals(path, StringComparison.OrdinalIgnoreCase))
            If folder Is Nothing Then Throw New CmdletError("The operation couldn't be performed because '" & identity & "' couldn't be found.")
            Return folder
        End Function

        Private Shared Function FolderEntryView(ByVal c As CmdCall, ByVal entry As PSObj) As PSObj
            Dim trustee As PSObj = ById(c, entry.Text("Trustee"))
            Return PSObj.Make("MailboxFolderPermission", "FolderName", entry.Text("FolderPath").Substring(entry.Text("FolderPath").LastIndexOf("/"c) + 1),
                "User", If(trustee Is Nothing, entry.Text("Trustee"), trustee.Text("DisplayName")), "AccessRights", New List(Of Object) From {entry("AccessRights")})
        End Function

        Private Shared Function GetMailboxFolderPermission(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim folder As PSObj = FindFolder(c)
            Return c.Tenant.OfKind("FolderPermission").Where(Function(e) e.Text("Mailbox") = folder.Text("Mailbox") AndAlso e.Text("FolderPath") = folder.Text("FolderPath")).Select(Function(e) FolderEntryView(c, e)).ToList()
        End Function

        Private Shared Function ChangeFolderPermission(ByVal c As CmdCall, ByVal action As String) As IEnumerable(Of Object)
            Dim folder As PSObj = FindFolder(c)
            Dim user As String = ToText(c.Required("User"))
            Dim trustee As String = If({"Default", "Anonymous"}.Contains(user, StringComparer.OrdinalIgnoreCase), StrConv(user, VbStrConv.ProperCase), c.Tenant.Find(user).Text("ObjectId"))
            Dim entry As PSObj = c.Tenant.OfKind("FolderPermission").FirstOrDefault(Function(e) e.Text("Mailbox") = folder.Text("Mailbox") AndAlso e.Text("FolderPath") = folder.Text("FolderPath") AndAlso e.Text("Trustee") = trustee)
            If action = "add" AndAlso entry IsNot Nothing Then Throw New CmdletError("An existing permission entry was found for user: " & user & ".")
            If action <> "add" AndAlso entry Is Nothing Then Throw New CmdletError("There is no existing permission entry found for user: " & user & ".")
            If action = "remove" Then
                c.Tenant.Remove({entry})
                Return New Object() {}
            End If
            If entry Is Nothing Then
                entry = New PSObj("FolderPermission")
                entry("Mailbox") = folder("Mailbox")
                entry("FolderPath") = folder("FolderPath")
                entry("Trustee") = trustee
                c.Tenant.Add(entry)
            End If
            entry("AccessRights") = ToText(c.Required("AccessRights"))
            c.Tenant.Changed = True
            Return If(action = "add", {CObj(FolderEntryView(c, entry))}, New Object() {})
        End Function

        ' ---------------------------------------------------------------- Reports

        ''' <summary>Trace records of the address received from the start date up to the end date.</summary>
        Private Shared Function GetMessageTrace(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim us As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("en-US")
            ' Both dates are required here, whereas Exchange Online's Get-MessageTrace falls back
            ' to the last 48 hours when neither is given.
            Dim start As Date = Date.Parse(ToText(c.Required("StartDate")), us)
            Dim [end] As Date = Date.Parse(ToText(c.Required("EndDate")), us)
            Return c.Tenant.OfKind("MessageTrace").Where(Function(t) CDate(t("Received")) >= start AndAlso CDate(t("Received")) < [end] AndAlso
                (Not c.Has("SenderAddress") OrElse t.Text("SenderAddress").Equals(c.Text("SenderAddress"), StringComparison.OrdinalIgnoreCase)) AndAlso
                (Not c.Has("RecipientAddress") OrElse t.Text("RecipientAddress").Equals(c.Text("RecipientAddress"), StringComparison.OrdinalIgnoreCase))).
                Select(Function(t) PSObj.Make("MessageTrace", "Message Trace Id", t("MessageTraceId"), "Received", t("Received"), "SenderAddress", t("SenderAddress"),
                    "RecipientAddress", t("RecipientAddress"), "Subject", t("Subject"), "Status", t("Status"), "Size", t("Size"))).ToList()
        End Function

        ' ---------------------------------------------------------------- Users and contacts

        ''' <summary>Set-User and Set-Contact: the given fields, all or none (a manager must exist).</summary>
        Private Shared Function SetFields(ByVal c As CmdCall, ByVal ParamArray types As String()) As IEnumerable(Of Object)
            Dim r As PSObj = c.Tenant.Find(c.Required("Identity"), types)
            Dim manager As String = If(c.Text("Manager") = "", Nothing, c.Tenant.Find(c.Text("Manager"), Users).Text("Name"))
            For Each field As String In ContactFields.Where(AddressOf c.Has)
                r(If(ExchangeNames.ContainsKey(field), ExchangeNames(field), field)) = If(field = "Manager", manager, If(c.Text(field) = "", Nothing, c.Text(field)))
            Next
            c.Tenant.Changed = True
            Return New Object() {}
        End Function

        Private Shared Function NewMailContact(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim name As String = ToText(c.Required("Name"))
            Dim external As String = ToText(c.Required("ExternalEmailAddress"))
            Dim contact As PSObj = NewRecipient(c, "MailContact", name, name.Replace(" ", ""), external.Substring(external.IndexOf(":"c) + 1))
            contact("ExternalEmailAddress") = contact.List("EmailAddresses")(0)
            Return {View(c, contact, MailContactProperties)}
        End Function
    End Class

End Namespace
