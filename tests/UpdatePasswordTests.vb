Imports System.IO
Imports System.Reflection
Imports ADUserImport

''' <summary>
''' The update user passwords screen on the users of the seed's Sales unit.
''' </summary>
Public Class UpdatePasswordTests
    Inherits ScreenTests

    Private Const SalesDn As String = "OU=Sales,OU=Staff,DC=example,DC=local"
    Private ReadOnly _mgr As New ADManager()
    ''' <summary>
    ''' A default instance from My.Forms; after the base class disposes it at the end of a test, the
    ''' next access makes a new one.
    ''' </summary>
    Private ReadOnly _screen As frmUpdatePassword = _forms.frmUpdatePassword

    ''' <summary>
    ''' The base constructor has already copied the seed when this runs, so the users come from the
    ''' fresh copy.
    ''' </summary>
    Public Sub New()
        _screen.Show()
        ChooseUnit(New ADLookup(SalesDn, "Sales", "organizationalUnit"))
        _screen.SetUserNames(_mgr.FindMembersInOU(SalesDn, "user"))
        _screen.lstUnitUsernames.SetSelected(0, True)
        ' Both Sales users are selected, so every update below handles two accounts.
        _screen.lstUnitUsernames.SetSelected(1, True)
    End Sub

    ''' <summary>
    ''' What the unit browser button does once the dialog has handed back the unit.
    ''' </summary>
    Private Sub ChooseUnit(ByVal unit As ADLookup)
        ' Reflection writes the private field that the browser button would fill, so no dialog has
        ' to be shown.
        GetType(frmUpdatePassword).GetField("_adSpaceSelected", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(_screen, unit)
    End Sub

    Private Function Updated() As List(Of ADUser)
        Return _screen.lstUpdatedUserAccounts.Items.Cast(Of ADUser)().ToList()
    End Function

    <Fact>
    Public Sub SetsThePasswordOfTheSelectedUsersAndHandsThemToThePrintScreen()
        _screen.rbtnSameForAll.Checked = True
        _screen.txtSameForAll.Text = "Shared7pass"
        _screen.btnUpdateUsers.PerformClick()

        ' The list shows each user as "account / password", in the order they were selected.
        Assert.Equal({"bjones / Shared7pass", "cbrown / Shared7pass"}, Updated().Select(Function(u) u.UserNameAndPassword).ToArray())
        Assert.All(Updated(), Sub(u) Assert.Equal("", u.Status))
        Dim bob As String = "LDAP://CN=Bob Jones," & SalesDn
        ' The password is read back from the directory copy, showing the update was saved there
        ' and not only listed.
        Assert.Equal("Shared7pass", _mgr.AttributeValuesSingleString("userPassword", bob))
        Assert.Equal("0", _mgr.AttributeValuesSingleString("pwdLastSet", bob))

        ' Next passes the updated users on to the print screen, which must be the only one open.
        _screen.btnNext.PerformClick()
        Dim print As frmCreatedUserPrint = Application.OpenForms.OfType(Of frmCreatedUserPrint)().Single()
        Assert.Equal(2, print.lstUsers.Items.Count)
    End Sub

    <Fact>
    Public Sub UsersHandedInWithoutAUnitAreFoundInTheDomain()
        ' With no unit chosen, the screen finds the selected users in the whole domain, and both
        ' still update without error.
        ChooseUnit(Nothing)
        _screen.rbtnSameForAll.Checked = True
        _screen.txtSameForAll.Text = "Shared7pass"
        _screen.btnUpdateUsers.PerformClick()

        Assert.Equal({"", ""}, Updated().Select(Function(u) u.Status).ToArray())
    End Sub

    <Fact>
    Public Sub MarksAPasswordTheDomainRefuses()
        _screen.rbtnSameForAll.Checked = True
        _screen.txtSameForAll.Text = "abc"
        ' Choosing the never-expiring option does not stop the domain from refusing a weak
        ' password.
        _screen.rbtnPassNeverExpires.Checked = True
        _screen.btnUpdateUsers.PerformClick()

        Assert.All(Updated(), Sub(u) Assert.StartsWith("<!> The password does not meet", u.Status))
    End Sub

    <Fact>
    Public Sub AShortPasswordFileGivesTheFirstPasswordToTheRest()
        Dim passwordFile As String = Path.GetTempFileName()
        File.WriteAllLines(passwordFile, {"Only1password"})
        _screen.rbtnImportFile.Checked = True
        _screen.txtPasswordFile.Text = passwordFile
        _screen.btnUpdateUsers.PerformClick()

        ' The file holds one password for two users, so the second user gets the first line again.
        Assert.Equal({"Only1password", "Only1password"}, Updated().Select(Function(u) u.PassWord).ToArray())
    End Sub

    <Fact>
    Public Sub GeneratesAPasswordForEachSelectedUser()
        _screen.rbtnGenerateStrong.Checked = True
        _screen.btnUpdateUsers.PerformClick()

        Dim passwords As String() = Updated().Select(Function(u) u.PassWord).ToArray()
        Assert.Equal(2, passwords.Length)
        ' Each selected user gets a separately generated password, not one shared value.
        Assert.NotEqual(passwords(0), passwords(1))
        Assert.All(Updated(), Sub(u) Assert.Equal("", u.Status))
    End Sub
End Class
