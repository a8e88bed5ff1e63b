Imports System.IO
Imports ADUserImport

''' <summary>
''' Steps 1 and 2 of the import wizard, through the forms' default instances as the program uses
''' them.
''' </summary>
Public Class WizardTests
    Inherits ScreenTests


    ''' <summary>
    ''' Without this, the relative name of the default password list would be looked up in whatever
    ''' folder the runner starts in.
    ''' </summary>
    Public Sub New()
        ' The default password list is named relative to the program's folder.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
    End Sub

    ''' <summary>
    ''' Each call writes a new temporary file, so the file names in one test never clash.
    ''' </summary>
    Private Shared Function WriteFile(ByVal ParamArray lines As String()) As String
        Dim fileName As String = Path.GetTempFileName()
        File.WriteAllLines(fileName, lines)
        Return fileName
    End Function

    <Theory>
    <InlineData("import")>
    <InlineData("default")>
    <InlineData("same")>
    <InlineData("generate")>
    Public Sub Step1HandsTheUsersWithTheirPasswordsToStep2(ByVal source As String)
        ' The default instance is the one the program uses; the base class disposes it after each
        ' test.
        Dim wizard As frmUserImportWizard = _forms.frmUserImportWizard
        wizard.Show()
        ' The path typed into the box, as the browse button also leaves it there.
        wizard.txtUserFile.Text = WriteFile("John Smith Sales", "Mary Ann Jones Accounting", "Peter Miller", "Single")
        Select Case source
            Case "import"
                wizard.rbtnImportFile.Checked = True
                ' The blank line is skipped, so the second user gets the third line.
                wizard.txtPasswordFile.Text = WriteFile("First1pass", "", "Second2pass")
            Case "default"
                wizard.rbtnDefaultList.Checked = True
            Case "same"
                wizard.rbtnSameForAll.Checked = True
                wizard.txtSameForAll.Text = "Shared7pass"
            Case "generate"
                wizard.rbtnGenerateStrong.Checked = True
        End Select
        wizard.btnNext.PerformClick()

        ' Next hides step 1 and fills step 2 with the imported users.
        Assert.False(wizard.Visible)
        Dim users As List(Of ADUser) = _forms.frmGenerateUsernames.lstImportedUserNames.Items.Cast(Of ADUser)().ToList()
        Assert.Equal({"John Smith", "Mary Ann Jones", "Peter Miller"}, users.Select(Function(u) u.FullName).ToArray())
        Assert.Equal("Accounting", users(1).Description)
        Dim passwords As String() = users.Select(Function(u) u.PassWord).ToArray()
        Select Case source
            Case "import"
                ' One password short: the last user gets the first.
                Assert.Equal({"First1pass", "Second2pass", "First1pass"}, passwords)
            Case "default"
                ' With the default list, users take its first lines in order.
                Assert.Equal(File.ReadAllLines("passwords.txt").Take(3).ToArray(), passwords)
            Case "same"
                Assert.Equal({"Shared7pass", "Shared7pass", "Shared7pass"}, passwords)
            Case "generate"
                For Each pwd As String In passwords
                    ' Each generated password is eight letters and digits, with at least one
                    ' capital, one small letter and one digit.
                    Assert.Matches("^(?=.*[A-Z])(?=.*[a-z])(?=.*[0-9])[A-Za-z0-9]{8}$", pwd)
                Next
                Assert.NotEqual(passwords(0), passwords(1))
        End Select
    End Sub

    <Theory>
    <InlineData(0, "adJoSmith")>
    <InlineData(1, "adJohnSm")>
    <InlineData(2, "adJSmith")>
    <InlineData(3, "adJohnS")>
    Public Sub Step2GeneratesNamesWithinTheMaximumLength(ByVal pattern As Integer, ByVal expected As String)
        Dim step2 As frmGenerateUsernames = _forms.frmGenerateUsernames
        step2.SetImportedUsers(New List(Of ADUser) From {
            New ADUser("John", "Smith", "", Nothing, "pw1"),
            New ADUser("Christopher", "Montgomery", "", Nothing, "pw2")})
        step2.Show()
        step2.numMaxLength.Value = 10
        step2.txtUsernamePrefix.Text = "ad"
        step2.cmbFirstLastCombination.SelectedIndex = pattern
        step2.btnGenerateUSernames.PerformClick()

        Dim names As String() = step2.lstGeneratedUsernames.Items.Cast(Of ADUser)().Select(Function(u) u.UserName).ToArray()
        Assert.Equal(expected, names(0))
        Assert.Equal(10, names(1).Length)
        ' The list shows each entry as "account / password".
        Assert.Equal(expected & " / pw1", step2.lstGeneratedUsernames.GetItemText(step2.lstGeneratedUsernames.Items(0)))
    End Sub

    <Theory>
    <InlineData("abcd", 0, "The prefix is longer than the maximum length for a username")>
    <InlineData("", -1, "No name pattern selected")>
    Public Sub Step2RefusesWhatGivesNoName(ByVal prefix As String, ByVal pattern As Integer, ByVal message As String)
        Dim step2 As frmGenerateUsernames = _forms.frmGenerateUsernames
        step2.SetImportedUsers(New List(Of ADUser) From {New ADUser("John", "Smith", "", Nothing, "pw1")})
        step2.Show()
        step2.numMaxLength.Value = 4
        step2.txtUsernamePrefix.Text = prefix
        step2.cmbFirstLastCombination.SelectedIndex = pattern
        step2.btnGenerateUSernames.PerformClick()

        Assert.Equal(message, step2.lblValidateMsg.Text)
        ' A refused run lists no names at all.
        Assert.Equal(0, step2.lstGeneratedUsernames.Items.Count)
    End Sub

    <Fact>
    Public Sub Step2GoesBackToStep1AndOnToStep3WithTheAccounts()
        Dim step2 As frmGenerateUsernames = _forms.frmGenerateUsernames
        step2.SetImportedUsers(New List(Of ADUser) From {New ADUser("John", "Smith", "", Nothing, "pw1")})
        step2.Show()
        step2.numMaxLength.Value = 8
        ' Pattern 2 with no prefix gives the initial plus the last name, six characters and within
        ' the maximum of 8.
        step2.cmbFirstLastCombination.SelectedIndex = 2
        step2.btnGenerateUSernames.PerformClick()

        ' Back hides step 2 and shows step 1 again, keeping the names already made.
        step2.btnBack.PerformClick()
        Assert.True(_forms.frmUserImportWizard.Visible)
        Assert.False(step2.Visible)

        step2.Show()
        ' Next carries the generated accounts on to step 3 and shows it.
        step2.btnNext.PerformClick()
        Dim step3 As frmCreateADUser = _forms.frmCreateADUser
        Assert.True(step3.Visible)
        Assert.Equal("JSmith", CType(step3.lstGeneratedUsernames.Items(0), ADUser).UserName)
    End Sub
End Class
