' Resets passwords for directory user accounts chosen from a list. Users arrive either through
' SetUserNames or by picking an organizational unit in dlgShowAD, which loads that unit's user
' members into lstUnitUsernames. On update, ReadPassWord fills _passwordList from whichever source
' radio button is checked, and UpdateUsers gives each selected user a password, calls
' UpdateUserAccount and rebinds lstUpdatedUserAccounts after each user. The results list paints a
' status containing "<!>" in red and shows it as a tooltip, and Next hands the bound results list
' to frmCreatedUserPrint. _adSpaceSelected links unit selection to updating: while it is Nothing,
' updates target oADM.ADDomain.
Imports System.Configuration
Public Class frmUpdatePassword

#Region "Private Member Variables"
    ''' <summary>
    ''' Users offered for selection; replaced wholesale by SetUserNames or by a unit lookup.
    ''' </summary>
    Private _usernameList As List(Of ADUser)
    ''' <summary>
    ''' Set only when the unit dialog returns OK, so it stays Nothing for users handed in through
    ''' SetUserNames.
    ''' </summary>
    Private _adSpaceSelected As ADLookup
    ''' <summary>
    ''' Passwords matched by position to the selected users; ReadPassWord rebuilds it before every
    ''' update run.
    ''' </summary>
    Private _passwordList As List(Of String)
    Private locRM As System.Resources.ResourceManager = New System.Resources.ResourceManager("ADUserImport.MsgStrings", GetType(frmMainMenu).Assembly)
#End Region

#Region "Public Methods"


    ''' <summary>
    ''' Lets another form supply the users; binding happens at once, so the list shows them before
    ''' this form is displayed.
    ''' </summary>
    Public Sub SetUserNames(ByVal users As List(Of ADUser))
        _usernameList = users
        BindUsernameList()
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' DataSource is reset to Nothing first so that assigning the same list instance again still
    ''' refreshes the items, and so the member names are set while nothing is bound.
    ''' </summary>
    Private Sub BindUsernameList()
        lstUnitUsernames.DataSource = Nothing
        lstUnitUsernames.DisplayMember = "UserName"
        lstUnitUsernames.ValueMember = "UserName"
        lstUnitUsernames.DataSource = _usernameList
    End Sub
    ''' <summary>
    ''' Called once per processed user with the same growing list, which is why the reset to Nothing
    ''' is needed for each new row to appear.
    ''' </summary>
    Private Sub BindUpdatedUsersList(ByVal lstUser As List(Of ADUser))
        lstUpdatedUserAccounts.DataSource = Nothing
        lstUpdatedUserAccounts.DisplayMember = "UserNameAndPassword"
        lstUpdatedUserAccounts.ValueMember = "UserName"
        lstUpdatedUserAccounts.DataSource = lstUser
    End Sub

#End Region

#Region "Button Methods"

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmGenerateUsernames.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The next form gets exactly the users shown in the results list, including those whose status
    ''' is flagged.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim frmnext As New frmCreatedUserPrint
        ' This passes the list bound by BindUpdatedUsersList. It is Nothing if no update has run.
        frmnext.UserList = lstUpdatedUserAccounts.DataSource
        frmnext.Show()
        Me.Hide()

    End Sub

    Private Sub btnShowAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAD.Click
        'Launch the Dialog and let the user select! 
        Dim oDlg As New dlgShowAD
        ' Restricts the dialog to organizational units, so the selected path can be searched for
        ' members.
        oDlg.SchemaClassFilter = "organizationalUnit"
        If (oDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            _adSpaceSelected = oDlg.SelectedAD
            Me.txtADSpace.Text = _adSpaceSelected.Name
            ' Only a unit with a non-empty name triggers the lookup. The current list is then
            ' replaced by that unit's "user" members.
            If Not String.IsNullOrEmpty(txtADSpace.Text) Then
                Dim adManager As New ADManager()
                _usernameList = adManager.FindMembersInOU(_adSpaceSelected.Path, "user")
                BindUsernameList()
            End If
        End If
        oDlg.Dispose()

    End Sub

    ''' <summary>
    ''' FormClosing also shows the main menu, so it appears whether the form is closed here or from
    ''' the title bar.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        frmMainMenu.Show()
    End Sub
#End Region

#Region "Form Methods"
    Private Sub frmUpdatePassword_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmMainMenu.Show()
    End Sub

    Private Sub frmUpdatePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Browsing the directory is possible only for an authenticated user. Users supplied
        ' through SetUserNames can still be updated without it.
        Dim bAuthenticated As Boolean = ADManager.IsUserAuthenticated()
        btnShowAD.Enabled = bAuthenticated
        ' Zero delays let the tooltip change immediately as MouseMove switches between items.
        ToolTip1.InitialDelay = 0
        ToolTip1.ShowAlways = True
        ToolTip1.Active = True
        ToolTip1.ReshowDelay = 0
        ' The password inputs start disabled; the CheckedChanged handlers enable them when their
        ' radio button is picked.
        txtPasswordFile.Enabled = False
        btnPasswordFile.Enabled = False
        txtSameForAll.Enabled = False
        lblDefaultPasswordFile.Text = ConfigurationManager.AppSettings("defaultPassFile")
        ' Clears any string items left in the results list, so the draw and tooltip handlers only
        ' meet ADUser items.
        If (lstUpdatedUserAccounts.Items.Count > 0 AndAlso TypeOf (lstUpdatedUserAccounts.Items(0)) Is String) Then
            lstUpdatedUserAccounts.Items.Clear()
        End If
    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' Does nothing unless at least one user is selected and ReadPassWord succeeds. Shared mode
    ''' gives every user the first password. Otherwise user i gets entry i and falls back to entry 0
    ''' when there are fewer passwords than users. For example, three selected users and a file with
    ''' two lines get p0, p1 and p0. Generated mode makes one password per selected user.
    ''' </summary>
    Private Sub UpdateUsers()
        If lstUnitUsernames.SelectedItems.Count > 0 Then
            Dim oADM As New ADManager()
            Dim lstUser As New List(Of ADUser)
            Dim bReturn As Boolean = ReadPassWord(lstUnitUsernames.SelectedItems.Count)
            If bReturn Then
                Try
                    Dim iCtr As Integer = 0
                    For Each oCurrUser As ADUser In lstUnitUsernames.SelectedItems
                        Dim sStatus As String = String.Empty
                        If bReturn Then
                            If rbtnSameForAll.Checked Then
                                oCurrUser.PassWord = _passwordList(0)
                            Else
                                If (_passwordList.Count > iCtr) Then
                                    oCurrUser.PassWord = _passwordList(iCtr)
                                Else
                                    oCurrUser.PassWord = _passwordList(0)
                                End If
                            End If


                        End If

                        ' Unchecking rbtnChangeAtFirstLogon means rbtnPassNeverExpires is chosen,
                        ' since both share one group.
                        ' Users handed in without a chosen unit are looked up in the whole domain.
                        sStatus = oADM.UpdateUserAccount(If(_adSpaceSelected Is Nothing, oADM.ADDomain, _adSpaceSelected.Path), oCurrUser, "", rbtnChangeAtFirstLogon.Checked)

                        ' The status returned by the update drives the red drawing and the tooltip
                        ' text in the results list.
                        oCurrUser.Status = sStatus
                        lstUser.Add(oCurrUser)
                        ' Rebinding inside the loop shows progress user by user. Next is enabled
                        ' as soon as one result row exists.
                        BindUpdatedUsersList(lstUser)
                        If lstUpdatedUserAccounts.Items.Count > 0 Then
                            btnNext.Enabled = True
                        Else
                            btnNext.Enabled = False
                        End If
                        iCtr += 1
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Tooltips"
    ''' <summary>
    ''' For the hovered row, the tooltip shows the status when it contains "&lt;!&gt;" and the full
    ''' name otherwise.
    ''' </summary>
    Private Sub lstUpdatedUserAccounts_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstUpdatedUserAccounts.MouseMove
        'This will give us the index that is being selected
        If TypeOf sender Is ListBox Then
            Dim lstBox As ListBox = CType(sender, ListBox)
            Dim pnt As New Point(e.X, e.Y)
            Dim index As Integer = lstBox.IndexFromPoint(pnt)
            If index >= 0 AndAlso index < lstBox.Items.Count Then
                Dim oUser As ADUser = lstBox.Items(index)
                Dim sTool As String
                If oUser.Status.Contains("<!>") Then
                    sTool = oUser.Status
                Else
                    sTool = oUser.FullName
                End If
                Me.ToolTip1.SetToolTip(lstBox, sTool)
            End If
        End If

    End Sub

    Private Sub lstUnitUsernames_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstUnitUsernames.MouseMove
        'This will give us the index that is being selected
        If TypeOf sender Is ListBox Then
            Dim lstBox As ListBox = CType(sender, ListBox)
            Dim pnt As New Point(e.X, e.Y)
            Dim index As Integer = lstBox.IndexFromPoint(pnt)
            If index >= 0 AndAlso index < lstBox.Items.Count Then
                Me.ToolTip1.SetToolTip(lstBox, CType(lstBox.Items(index), ADUser).FullName)
            End If
        End If
    End Sub

#End Region

#Region "Draw Handler"

    ''' <summary>
    ''' Draws each ADUser row's UserNameAndPassword text in red when its status contains "&lt;!&gt;"
    ''' and in black otherwise. Rows that are not ADUser are left unpainted.
    ''' </summary>
    Private Sub lstUpdatedUserAccounts_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstUpdatedUserAccounts.DrawItem
        If lstUpdatedUserAccounts.Items.Count > 0 AndAlso TypeOf (lstUpdatedUserAccounts.Items(e.Index)) Is ADUser Then
            Dim oUser As ADUser = lstUpdatedUserAccounts.Items(e.Index)
            Dim FontBrush As Brush
            If oUser.Status.Contains("<!>") Then
                FontBrush = System.Drawing.Brushes.Red
                e.Graphics.DrawString(oUser.UserNameAndPassword, e.Font, FontBrush, e.Bounds, StringFormat.GenericDefault)
            Else
                FontBrush = System.Drawing.Brushes.Black
                e.Graphics.DrawString(oUser.UserNameAndPassword, e.Font, FontBrush, e.Bounds, StringFormat.GenericDefault)
            End If

        End If
    End Sub

#End Region

#Region "File Browsers"
    ''' <summary>
    ''' Loads the chosen file at once, although ReadPassWord reloads it from txtPasswordFile on
    ''' every update.
    ''' </summary>
    Private Sub btnPasswordFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPasswordFile.Click
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.FileName = String.Empty
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPasswordFile.Text = OpenFileDialog1.FileName
            If (txtPasswordFile.Text <> "") Then
                _passwordList = ImportPassword(txtPasswordFile.Text)
            End If
        End If
    End Sub
#End Region

#Region "Password Methods"

    ''' <summary>
    ''' Returns one password per non-blank line, trimmed at both ends, so "  abc  " becomes "abc".
    ''' The order of the file is kept, and that order decides which user gets which password.
    ''' </summary>
    Private Function ImportPassword(ByVal fileName As String) As List(Of String)
        Dim lstPassWords As New List(Of String)
        Dim lines As String() = System.IO.File.ReadAllLines(fileName)
        For Each currLine As String In lines
            ' Empty and blank lines are skipped.
            If (currLine.Trim.Length > 0) Then
                lstPassWords.Add(currLine.Trim)
            End If
        Next
        Return lstPassWords
    End Function

    ''' <summary>
    ''' Returns True only when a source is checked and yields at least one password, and shows a
    ''' localized message on each failure. A failing branch leaves the previous _passwordList
    ''' unchanged. passCnt matters only for generated passwords.
    ''' </summary>
    Private Function ReadPassWord(ByVal passCnt As Integer) As Boolean
        Dim bReturn As Boolean = True
        If rbtnImportFile.Checked Then
            If (System.IO.File.Exists(txtPasswordFile.Text)) Then
                _passwordList = ImportPassword(txtPasswordFile.Text)
            Else
                MsgBox(locRM.GetString("NoPasswordImportFileSelected"))
                bReturn = False
            End If

        ElseIf rbtnDefaultList.Checked Then
            ' This label holds the "defaultPassFile" app setting, and it is empty when that
            ' setting is missing; a missing setting or file gives the message.
            If (System.IO.File.Exists(lblDefaultPasswordFile.Text)) Then
                _passwordList = ImportPassword(lblDefaultPasswordFile.Text)
            Else
                MsgBox(locRM.GetString("NoDefaultPasswordFileFound"))
                bReturn = False
            End If
        ElseIf rbtnSameForAll.Checked Then
            If (txtSameForAll.Text <> "") Then
                _passwordList = New List(Of String)
                _passwordList.Add(txtSameForAll.Text)
            Else
                MsgBox(locRM.GetString("NoSharedPasswordEntered"))
                bReturn = False
            End If
        ElseIf rbtnGenerateStrong.Checked Then
            ' Every generated password is 8 characters long, one per selected user, so each user
            ' gets its own.
            Dim randomPasswordGen As New RandomPassword()
            _passwordList = New List(Of String)
            For x As Integer = 1 To passCnt
                _passwordList.Add(randomPasswordGen.Generate(8))
            Next

        Else
            MsgBox(locRM.GetString("NoPasswordInputSelected"))
            bReturn = False
        End If
        ' Catches a password file that exists but holds only blank lines, since ImportPassword
        ' then returns an empty list.
        If bReturn AndAlso _passwordList.Count = 0 Then
            MsgBox(locRM.GetString("NoPasswordInFile"))
            bReturn = False
        End If
        Return bReturn
    End Function
#End Region

#Region "checked change events"


    Private Sub btnUpdateUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateUsers.Click
        UpdateUsers()

    End Sub

    Private Sub rbtnImportFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnImportFile.CheckedChanged
        ' Keeps the file box and browse button usable only while the import-file source is chosen.
        txtPasswordFile.Enabled = rbtnImportFile.Checked
        btnPasswordFile.Enabled = rbtnImportFile.Checked
    End Sub

    Private Sub rbtnSameForAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnSameForAll.CheckedChanged
        ' The shared-password box is editable only while the shared source is chosen.
        txtSameForAll.Enabled = rbtnSameForAll.Checked

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file is expected next to the executable.
        Help.ShowHelp(Me, IO.Path.GetDirectoryName(Application.ExecutablePath) + "\help.chm")
    End Sub

#End Region


End Class
