Imports System.IO
Imports ADUserImport

''' <summary>
''' The directory jobs through ADManager and the unit browser, on a copy of the seed directory.
''' </summary>
Public Class DirectoryTests
    Private Const SalesDn As String = "OU=Sales,OU=Staff,DC=example,DC=local"
    Private Const SalesTeamDn As String = "CN=Sales Team,OU=Groups,DC=example,DC=local"
    Private Const BobDn As String = "CN=Bob Jones,OU=Sales,OU=Staff,DC=example,DC=local"
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test works on its own fresh
    ''' copy of the seed, and its path is kept to read what was saved.
    ''' </summary>
    Private ReadOnly _file As String = TestDirectory.UseCopyOfSeed()
    ''' <summary>
    ''' Field initializers run in declaration order, so the environment variable already names this
    ''' test's copy when the manager is made.
    ''' </summary>
    Private ReadOnly _mgr As New ADManager()

    <Fact>
    Public Sub BrowserListsTheDomainAndHandsBackTheChosenUnit()
        Dim dlg As New dlgShowAD()
        ' The filter limits the tree to units, so the Staff unit shows only the Sales unit below
        ' it.
        dlg.SchemaClassFilter = "organizationalUnit"
        dlg.Show()
        Try
            Dim root As TreeNode = dlg.tvAD.Nodes(0)
            ' The root node shows the domain in dotted form, built from the DC parts of the seed.
            Assert.Equal("example.local", root.Text)
            ' The number in brackets is the count of entries below the heading, so the seed holds
            ' three groups and three units.
            Assert.Equal("Groups (3)", root.Nodes(0).Text)
            Dim ous As TreeNode = root.Nodes(1)
            Assert.Equal("OU's (3)", ous.Text)
            Dim staff As TreeNode = ous.Nodes(0)
            dlg.tvAD.SelectedNode = staff
            Assert.Equal("Sales", staff.Nodes(0).Text)
            dlg.tvAD.SelectedNode = staff.Nodes(0)
            dlg.OK_Button.PerformClick()
            Assert.Equal(SalesDn, dlg.SelectedAD.Path)
            Assert.Equal("organizationalUnit", dlg.SelectedAD.Type)
        Finally
            dlg.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BrowserWithNothingChosenHandsBackTheNotice()
        Dim dlg As New dlgShowAD()
        dlg.Show()
        Try
            ' Only the domain root is chosen, which holds no path, so OK hands back an empty path
            ' with a notice in the name.
            dlg.tvAD.SelectedNode = dlg.tvAD.Nodes(0)
            dlg.OK_Button.PerformClick()
            Assert.Equal("", dlg.SelectedAD.Path)
            Assert.Equal("No active directory path selected", dlg.SelectedAD.Name)
        Finally
            dlg.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ListsOnlyTheUnitsAndGroupsThatTheFiltersName()
        ' The last two arguments filter by name, and "*" lets every name through; here only units
        ' named Staff are listed below the domain.
        Dim units = _mgr.EnumerateOU("DC=example,DC=local", "organizationalUnit", "*", "Staff")
        Assert.Equal({"Staff"}, units.Select(Function(o) o.Name).ToArray())
        ' Among the groups, the filter in third place is the one that narrows the list, to the
        ' single group named Helpdesk.
        Dim groups = _mgr.EnumerateOU("OU=Groups,DC=example,DC=local", "group", "Helpdesk", "*")
        Assert.Equal({"Helpdesk"}, groups.Select(Function(o) o.Name).ToArray())
    End Sub

    <Fact>
    Public Sub FindsTheUsersOfAUnitAndTheirNames()
        Dim users As List(Of ADUser) = _mgr.FindMembersInOU(SalesDn, "user")
        ' Users come back in the order asserted here, by their account names.
        Assert.Equal({"bjones", "cbrown"}, users.Select(Function(u) u.UserName).ToArray())
        Assert.Equal("Bob Jones", users(0).FullName)
        Assert.Equal("LDAP://" & BobDn, _mgr.GetObjectDistinguishedName(objectClass.user, returnType.distinguishedName, "bjones", "example.local"))
        ' An unknown account name makes the lookup throw instead of returning an empty result.
        Assert.Throws(Of NullReferenceException)(Function() _mgr.GetObjectDistinguishedName(objectClass.user, returnType.distinguishedName, "nobody", "example.local"))
    End Sub

    <Fact>
    Public Sub CreatesAnAccountWithItsSettingsAndGroupOnlyOnce()
        Dim user As New ADUser("John", "Smith", "Sales", "jsmith", "Secret123")
        ' A status without the "<!>" marker counts as success; the marker starts every failure
        ' message these tests check.
        Dim status As String = _mgr.CreateUserAccount(SalesDn, user, SalesTeamDn, AdsUserFlags.PasswordDoesNotExpire, 0, New Date(2030, 12, 31), _
                                                      True, "logon.bat", "/home/jsmith", "H:")
        Assert.DoesNotContain("<!>", status)
        Dim userDn As String = "LDAP://CN=John Smith," & SalesDn
        ' Enabled (the disabled bit cleared) with the password that never expires.
        Assert.Equal("66048", _mgr.AttributeValuesSingleString("userAccountControl", userDn))
        Assert.Equal("0", _mgr.AttributeValuesSingleString("pwdLastSet", userDn))
        ' The expiry date given at creation leaves accountExpires set to something other than
        ' zero.
        Assert.NotEqual("0", _mgr.AttributeValuesSingleString("accountExpires", userDn))
        Assert.Contains(SalesTeamDn, _mgr.Groups(userDn, False).Cast(Of String)())
        ' The file is lowercased so the checks below ignore the case of the attribute names.
        Dim saved As String = File.ReadAllText(_file).ToLowerInvariant()
        Assert.Contains("samaccountname: jsmith", saved)
        Assert.Contains("scriptpath: logon.bat", saved)
        Assert.Contains("homedirectory: /home/jsmith", saved)
        Assert.Contains("homedrive: h:", saved)

        Dim again As String = _mgr.CreateUserAccount(SalesDn, user, "", 0, 0, Date.MaxValue, False, "", "", "")
        ' The second create with the same user must fail, so the account and its group membership
        ' are made only once.
        Assert.StartsWith("<!>", again)

        ' A unit path that names the domain as its server, as a domain controller gives it.
        Dim mary As New ADUser("Mary", "Jones", "", "mjones", "Secret123")
        ' The "domain/" prefix before the unit path is accepted, and the group from the argument
        ' is still joined.
        Assert.DoesNotContain("<!>", _mgr.CreateUserAccount("example.local/" & SalesDn, mary, SalesTeamDn, 0, 0, Date.MaxValue, False, "", "", ""))
        Assert.Contains(SalesTeamDn, _mgr.Groups("LDAP://CN=Mary Jones," & SalesDn, False).Cast(Of String)())
    End Sub

    <Fact>
    Public Sub APasswordTheDomainRefusesLeavesNoAccount()
        Dim user As New ADUser("Dan", "Short", "", "dshort", "abc")
        Assert.StartsWith("<!> The password does not meet", _mgr.CreateUserAccount(SalesDn, user, "", 0, 0, Date.MaxValue, False, "", "", ""))
        ' A refused password leaves no half-made account behind in the unit.
        Assert.DoesNotContain("dshort", _mgr.FindMembersInOU(SalesDn, "user").Select(Function(u) u.UserName))
    End Sub

    <Fact>
    Public Sub UpdatesAPasswordAndReportsOneTheDomainRefuses()
        Dim bob As New ADUser("Bob", "Jones", "", "bjones", "NewSecret9")
        ' An empty string is success; passing True here leaves pwdLastSet at 0, as the next line
        ' checks.
        Assert.Equal("", _mgr.UpdateUserAccount(SalesDn, bob, "", True))
        Assert.Equal("0", _mgr.AttributeValuesSingleString("pwdLastSet", "LDAP://" & BobDn))

        bob.PassWord = "abc"
        Assert.StartsWith("<!> The password does not meet", _mgr.UpdateUserAccount(SalesDn, bob, "", False))
        Dim nobody As New ADUser("No", "Body", "", "nobody", "NewSecret9")
        ' The not-found message names the user by first and last name, not by account name.
        Assert.Equal("<!> User No Body not found", _mgr.UpdateUserAccount(SalesDn, nobody, "", False))
    End Sub

    <Fact>
    Public Sub GroupsIncludeNestedGroupsOnlyWhenRecursive()
        Dim direct As ArrayList = _mgr.Groups("LDAP://" & BobDn, False)
        ' Without recursion, only the group the user belongs to directly is listed.
        Assert.Equal(New Object() {SalesTeamDn}, direct.ToArray())
        Dim all As ArrayList = _mgr.Groups("LDAP://" & BobDn, True)
        ' With recursion, groups reached through the user's groups are listed as well.
        Assert.Contains("CN=All Staff,OU=Groups,DC=example,DC=local", all.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub SetsTheStandardAccountSettingsAndListsTheAttributes()
        Dim carlDn As String = "CN=Carl Brown," & SalesDn
        _mgr.SetUserAccountSettings(carlDn)
        ' This is the same userAccountControl value that an account created with
        ' PasswordDoesNotExpire gets in the creation test.
        Assert.Equal("66048", _mgr.AttributeValuesSingleString("userAccountControl", "LDAP://" & carlDn))
        Assert.Contains("sAMAccountName", _mgr.GetUsedAttributes(carlDn), StringComparer.OrdinalIgnoreCase)
    End Sub
End Class
