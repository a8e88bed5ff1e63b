Imports System.Reflection
Imports ADUserImport

''' <summary>
''' Step 3 of the wizard, the print screen and the report.
''' </summary>
Public Class CreateAccountTests
    Inherits ScreenTests

    ''' <summary>
    ''' Runs step 3 of the account wizard against the directory and reads the created accounts back
    ''' through ADManager. It then checks the print screen and the report built from the same
    ''' accounts. The browse-button choices are injected into private fields by reflection, so no
    ''' unit browser dialog opens. The report text is read from the first control of ReportViewer1.
    ''' </summary>
    Private Const SalesDn As String = "OU=Sales,OU=Staff,DC=example,DC=local"
    Private Const SalesTeamDn As String = "CN=Sales Team,OU=Groups,DC=example,DC=local"

    Private Shared Function Accounts() As List(Of ADUser)
        Return New List(Of ADUser) From {
            New ADUser("John", "Smith", "Sales", "jsmith", "Secret123"),
            New ADUser("Mary Ann", "Jones", "Accounting", "mjones", "Secret456"),
            New ADUser("Peter", "Miller", "Support", "pmiller", "Secret789")}
    End Function

    ''' <summary>
    ''' What a browse button keeps once the unit browser has handed back its choice.
    ''' </summary>
    Private Shared Sub Choose(ByVal frm As Form, ByVal field As String, ByVal choice As ADLookup)
        ' Writes the named private instance field directly, so a misspelt field name makes
        ' GetField return Nothing and this call throws.
        frm.GetType().GetField(field, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, choice)
    End Sub

    <Fact>
    Public Sub CreatesTheAccountsWithTheChosenSettingsAndMarksThoseThatExist()
        Dim step3 As frmCreateADUser = _forms.frmCreateADUser
        step3.SetUserNames(Accounts())
        step3.Show()
        ' Mary Ann's department is Accounting, yet all three accounts go to the Sales OU chosen
        ' here.
        Choose(step3, "_adSpaceSelected", New ADLookup(SalesDn, "Sales", "organizationalUnit"))
        Choose(step3, "_groupSelected", New ADLookup(SalesTeamDn, "Sales Team", "group"))
        step3.rbtnPassNeverExpires.Checked = True
        step3.chkAccountExpires.Checked = True
        step3.txtLogonScript.Text = "logon.bat"
        step3.txtHomeFolder.Text = "/home"
        step3.txtHomeDrive.Text = "H:"
        step3.btnCreateUsers.PerformClick()

        Dim created As List(Of ADUser) = step3.lstCreatedUserAccounts.Items.Cast(Of ADUser)().ToList()
        Assert.Equal(3, created.Count)
        Assert.All(created, Sub(u) Assert.DoesNotContain("<!>", u.Status))
        Dim mgr As New ADManager()
        ' Sales already held bjones and cbrown, so after the three new accounts it lists five user
        ' names, sorted before comparison.
        Assert.Equal({"bjones", "cbrown", "jsmith", "mjones", "pmiller"}, mgr.FindMembersInOU(SalesDn, "user").Select(Function(u) u.UserName).OrderBy(Function(n) n).ToArray())
        Dim mary As String = "LDAP://CN=Mary Ann Jones," & SalesDn
        ' 66048 is 512 (normal account) plus 65536 (password never expires), the flag that
        ' rbtnPassNeverExpires selects.
        Assert.Equal("66048", mgr.AttributeValuesSingleString("userAccountControl", mary))
        Assert.NotEqual("0", mgr.AttributeValuesSingleString("accountExpires", mary))
        Assert.Equal("logon.bat", mgr.AttributeValuesSingleString("scriptPath", mary))
        ' The home directory is the home folder joined with the user name, for example "/home" and
        ' "mjones" give "/home/mjones" on a slash-separated system.
        Assert.Equal(IO.Path.Combine("/home", "mjones"), mgr.AttributeValuesSingleString("homeDirectory", mary))
        Assert.Equal("H:", mgr.AttributeValuesSingleString("homeDrive", mary))
        Assert.Contains(SalesTeamDn, mgr.Groups(mary, False).Cast(Of String)())

        ' Pressing a second time finds every account already there, so each status must now begin
        ' with the "<!>" marker.
        step3.btnCreateUsers.PerformClick()
        Assert.All(step3.lstCreatedUserAccounts.Items.Cast(Of ADUser)(), Sub(u) Assert.StartsWith("<!>", u.Status))

        step3.btnNext.PerformClick()
        Dim print As frmCreatedUserPrint = Application.OpenForms.OfType(Of frmCreatedUserPrint)().Single()
        Assert.Equal(3, print.lstUsers.Items.Count)
    End Sub

    <Fact>
    Public Sub WithoutAGroupAndExpiryTheAccountNeverExpiresAndMustChangeItsPassword()
        Dim step3 As frmCreateADUser = _forms.frmCreateADUser
        step3.SetUserNames(Accounts().Take(1).ToList())
        step3.Show()
        Choose(step3, "_adSpaceSelected", New ADLookup(SalesDn, "Sales", "organizationalUnit"))
        step3.btnCreateUsers.PerformClick()

        Dim mgr As New ADManager()
        Dim john As String = "LDAP://CN=John Smith," & SalesDn
        ' With neither option chosen the value is 512, a plain normal account, and accountExpires
        ' 0 means the account never expires.
        Assert.Equal("512", mgr.AttributeValuesSingleString("userAccountControl", john))
        Assert.Equal("0", mgr.AttributeValuesSingleString("accountExpires", john))
        ' A pwdLastSet of 0 makes the user change the password at the next logon.
        Assert.Equal("0", mgr.AttributeValuesSingleString("pwdLastSet", john))
        Assert.Empty(mgr.Groups(john, False))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub PrintScreenShowsEveryAccountInTheReport(ByVal perAccount As Boolean)
        Dim print As New frmCreatedUserPrint()
        print.UserList = Accounts()
        print.Show()
        If perAccount Then
            print.btnPrintSingle.PerformClick()
        Else
            print.btnPrintList.PerformClick()
        End If

        Dim report As frmUserReport = Application.OpenForms.OfType(Of frmUserReport)().Single()
        ' The per-account button sets the report type to "SINGLE", and the list button leaves it
        ' empty.
        Assert.Equal(If(perAccount, "SINGLE", ""), report.ReportType)
        ' Controls(0) is the read-only TextBox that the ReportViewer stub fills with the rendered
        ' text.
        Dim text As String = report.ReportViewer1.Controls(0).Text
        For Each account As ADUser In print.UserList
            Assert.Contains(account.FullName, text)
            Assert.Contains(account.UserName, text)
            Assert.Contains(account.PassWord, text)
        Next
    End Sub
End Class
