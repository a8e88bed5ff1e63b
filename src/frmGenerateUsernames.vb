' Wizard step that builds usernames for the users in the imported list box and passes them on to
' the user creation form. Generate first validates the prefix, maximum length and name pattern,
' then builds each username from the prefix and parts of the first and last names. The results are
' kept in _usernameList and bound to the generated list box, where the edit dialog can change
' single entries. Other forms must fill the imported list through SetImportedUsers before anything
' can be generated.
Imports System
Imports System.Windows.Forms
Imports System.Resources

Public Class frmGenerateUsernames
    ''' <summary>
    ''' Holds the same ADUser items taken from the imported list box after their UserName is set; it
    ''' stays Nothing until the first generation.
    ''' </summary>
    Private _usernameList As List(Of ADUser)
    'This form implements localized data
    Dim locRM As New System.Resources.ResourceManager("ADUserImport.MsgStrings", GetType(frmGenerateUsernames).Assembly)

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        My.Forms.frmUserImportWizard.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The generated list only has items after GenetateUserName has filled _usernameList, so the
    ''' list handed on here is never Nothing.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If (lstGeneratedUsernames.Items.Count > 0) Then
            My.Forms.frmCreateADUser.SetUserNames(_usernameList)
            My.Forms.frmCreateADUser.Show()
            Me.Hide()
        Else
            MsgBox(locRM.GetString("NoUsernameGenerated"), MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        My.Forms.frmMainMenu.Show()
    End Sub

    Private Sub frmGenerateUsernames_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Show main menu when closed by user
        My.Forms.frmMainMenu.Show()
    End Sub

    Private Sub btnEditUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditUsername.Click
        If Not (lstGeneratedUsernames.SelectedItem Is Nothing) Then
            Dim dlgEdit As New dlgEditUserNameDialog
            Dim user As ADUser = CType(lstGeneratedUsernames.SelectedItem, ADUser)
            ' The list box is bound to _usernameList, so the selected item's position there is the
            ' one to overwrite.
            Dim index As Integer = _usernameList.IndexOf(user)
            dlgEdit.txtUsername.Text = user.UserName
            If (dlgEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                If (user.UserName <> dlgEdit.txtUsername.Text) Then 'Only if username has changed - update list
                    user.UserName = dlgEdit.txtUsername.Text
                    _usernameList(index) = user
                    ' Rebinding makes the list box show the changed name, since it does not pick
                    ' up the change by itself.
                    Me.BindUsernameList()
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            dlgEdit.Dispose()
        End If
    End Sub

    Private Sub btnGenerateUSernames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateUSernames.Click
        If (Me.ValidateUserNameProp = True AndAlso lstImportedUserNames.Items.Count > 0) Then
            GenetateUserName()
        End If
    End Sub

    ''' <summary>
    ''' Checks that the maximum length leaves room for the prefix plus the name characters the
    ''' pattern always uses: two for patterns 0 and 1, one for patterns 2 and 3. With a prefix of
    ''' length 2 and pattern 0, a maximum of 4 fails and 5 passes. No selection gives index -1,
    ''' which also meets the first pattern test, so a tight length reports the length message
    ''' instead of the missing-pattern one.
    ''' </summary>
    Private Function ValidateUserNameProp() As Boolean
        Dim validate As Boolean = True
        lblValidateMsg.Text = String.Empty
        If (numMaxLength.Value <= txtUsernamePrefix.Text.Length) Then
            lblValidateMsg.Text = locRM.GetString("PrefixLongerThanUsername")
            validate = False
        ElseIf (cmbFirstLastCombination.SelectedIndex <= 1 AndAlso numMaxLength.Value <= (txtUsernamePrefix.Text.Length + 2)) Then
            lblValidateMsg.Text = locRM.GetString("PrefixAndTwoFirstLongerThanUsername")
            validate = False
        ElseIf (cmbFirstLastCombination.SelectedIndex >= 2 AndAlso numMaxLength.Value <= (txtUsernamePrefix.Text.Length + 1)) Then
            lblValidateMsg.Text = locRM.GetString("PrefixAndTheFirstLongerThanUsername")
            validate = False
        ElseIf (cmbFirstLastCombination.SelectedIndex < 0) Then
            lblValidateMsg.Text = locRM.GetString("NoNamePatternSelected")
            validate = False

        End If
        lblValidateMsg.Visible = Not validate
        Return validate
    End Function

    Private Sub GenetateUserName()
        Dim maxLength As Integer = Convert.ToInt32(numMaxLength.Value)
        _usernameList = New List(Of ADUser)

        ' maxLength becomes the room left for the name part. For a maximum of 10, a prefix of
        ' length 2 and pattern 0, 10 - 2 - 2 leaves 6 characters for the last name.
        maxLength = maxLength - txtUsernamePrefix.Text.Length

        ' ValidateUserNameProp has refused a missing pattern, so SelectedIndex is 0 to 3 here.
        If cmbFirstLastCombination.SelectedIndex <= 1 Then
            maxLength = maxLength - 2
        ElseIf (cmbFirstLastCombination.SelectedIndex >= 2) Then
            maxLength = maxLength - 1
        End If
        lblValidateMsg.Text = String.Empty
        ' After a passed validation this stays above zero, because the same amounts were checked
        ' there.
        If maxLength <= 0 Then
            lblValidateMsg.Text = locRM.GetString("UsernameExceedMaxLength")
            lblValidateMsg.Visible = True
        Else
            ' Users with no first name are skipped, so they get no username and are left out of
            ' _usernameList.
            For Each user As ADUser In lstImportedUserNames.Items
                ' Check for fullname
                If user.FirstName Is Nothing Then Continue For

                Dim username As String = String.Empty
                Dim firstnameFirstTwoChars As String = String.Empty
                Dim lastNameFirstTwoChars As String = String.Empty
                Dim firstNameAllowdChars As String = String.Empty
                Dim lastNameAllowedChars As String = String.Empty
                ' A one-character name is doubled ("A" becomes "AA"), so patterns 0 and 1 always
                ' take two characters.
                If (user.FirstName.Length >= 2) Then
                    firstnameFirstTwoChars = user.FirstName.Substring(0, 2)
                Else
                    firstnameFirstTwoChars = user.FirstName & user.FirstName
                End If

                If (user.LastName.Length >= 2) Then
                    lastNameFirstTwoChars = user.LastName.Substring(0, 2)
                Else
                    lastNameFirstTwoChars = user.LastName & user.LastName
                End If
                ' The full name is cut to the remaining room, so the whole username never exceeds
                ' the chosen maximum.
                If (user.FirstName.Length >= maxLength) Then
                    firstNameAllowdChars = user.FirstName.Substring(0, maxLength)
                Else
                    firstNameAllowdChars = user.FirstName
                End If

                If (user.LastName.Length >= maxLength) Then
                    lastNameAllowedChars = user.LastName.Substring(0, maxLength)
                Else
                    lastNameAllowedChars = user.LastName
                End If

                ' Pattern 0 is two first-name characters plus the last name, 1 is the first name
                ' plus two last-name characters, 2 is the first initial plus the last name, 3 is
                ' the first name plus the last initial. Prefix "x", "Anna Berg", maximum 8 and
                ' pattern 0 give maxLength 5 and "xAnBerg".
                If cmbFirstLastCombination.SelectedIndex = 0 Then
                    username = String.Format("{0}{1}{2}", txtUsernamePrefix.Text, firstnameFirstTwoChars, lastNameAllowedChars)
                ElseIf cmbFirstLastCombination.SelectedIndex = 1 Then
                    username = String.Format("{0}{1}{2}", txtUsernamePrefix.Text, firstNameAllowdChars, lastNameFirstTwoChars)
                ElseIf cmbFirstLastCombination.SelectedIndex = 2 Then
                    username = String.Format("{0}{1}{2}", txtUsernamePrefix.Text, firstnameFirstTwoChars.Substring(0, 1), lastNameAllowedChars)
                ElseIf cmbFirstLastCombination.SelectedIndex = 3 Then
                    username = String.Format("{0}{1}{2}", txtUsernamePrefix.Text, firstNameAllowdChars, lastNameFirstTwoChars.Substring(0, 1))
                End If

                user.UserName = username
                _usernameList.Add(user)

            Next
            BindUsernameList()
            ' Next stays disabled when every user was skipped.
            If (lstGeneratedUsernames.Items.Count > 0) Then
                btnNext.Enabled = True
            Else
                btnNext.Enabled = False
            End If
        End If


    End Sub

    Private Sub BindUsernameList()

        ' Clearing DataSource first makes the list box reload even when the same list instance is
        ' assigned again.
        lstGeneratedUsernames.DataSource = Nothing
        lstGeneratedUsernames.DisplayMember = "UserNameAndPassword"
        lstGeneratedUsernames.ValueMember = "UserName"
        lstGeneratedUsernames.DataSource = _usernameList
    End Sub
    ''' <summary>
    ''' Fills the source list that GenetateUserName reads, showing each user's FullName.
    ''' </summary>
    Public Sub SetImportedUsers(ByVal users As List(Of ADUser))
        lstImportedUserNames.DataSource = Nothing
        lstImportedUserNames.DisplayMember = "FullName"
        lstImportedUserNames.ValueMember = "LastName"
        lstImportedUserNames.DataSource = users
    End Sub
    Private Sub lstGeneratedUsernames_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstGeneratedUsernames.DrawItem

    End Sub

    Private Sub frmGenerateUsernames_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs only the first time the form is shown, so this copies the main menu's state
        ' text once.
        Me.TextBox1.Text = My.Forms.frmMainMenu.state.Text
        Me.TextBox1.ForeColor = Color.DarkRed

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file is expected in the same folder as the executable.
        System.Windows.Forms.Help.ShowHelp(Me, System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\help.chm")
    End Sub
End Class
