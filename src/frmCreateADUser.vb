''' <summary>
''' Step 3 of the import wizard: creates the accounts of step 2 in the chosen organizational
''' unit, then hands the results to frmCreatedUserPrint.
''' </summary>
Public Class frmCreateADUser

#Region "Private Member Variables"
    ''' <summary>
    ''' Set by SetUserNames; CreateUsers walks this list and writes each account's Status into these
    ''' same objects.
    ''' </summary>
    Private _usernameList As List(Of ADUser)
    ''' <summary>
    ''' The unit picked with btnShowAD; CreateUsers will not run while it is Nothing or its Path is
    ''' empty, and passes its Path as the container for every new account.
    ''' </summary>
    Private _adSpaceSelected As ADLookup
    ''' <summary>
    ''' Optional; when no group was picked, CreateUsers passes "" as the group path.
    ''' </summary>
    Private _groupSelected As ADLookup
    ''' <summary>
    ''' Message texts are looked up by key in the ADUserImport.MsgStrings resources of the assembly
    ''' that holds frmMainMenu.
    ''' </summary>
    Private locRM As System.Resources.ResourceManager = New System.Resources.ResourceManager("ADUserImport.MsgStrings", GetType(frmMainMenu).Assembly)
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The list itself is kept, not a copy, so the statuses that CreateUsers writes also show in
    ''' the caller's objects.
    ''' </summary>
    Public Sub SetUserNames(ByVal users As List(Of ADUser))
        _usernameList = users
        BindUsernameList()
    End Sub
#End Region

#Region "Private Methods"

    Private Sub BindUsernameList()
        ' Setting DataSource to the list it already holds would not refresh the ListBox, so it is
        ' cleared first and bound again after the members are set.
        lstGeneratedUsernames.DataSource = Nothing
        lstGeneratedUsernames.DisplayMember = "UserNameAndPassword"
        lstGeneratedUsernames.ValueMember = "UserName"
        lstGeneratedUsernames.DataSource = _usernameList
    End Sub

    ''' <summary>
    ''' Called after each account is created, so the list grows one entry at a time while
    ''' CreateUsers runs.
    ''' </summary>
    Private Sub BindCreatedUsersList(ByVal lstUser As List(Of ADUser))
        lstCreatedUserAccounts.DataSource = Nothing
        lstCreatedUserAccounts.DisplayMember = "UserNameAndPassword"
        lstCreatedUserAccounts.ValueMember = "UserName"
        lstCreatedUserAccounts.DataSource = lstUser
    End Sub

    ''' <summary>
    ''' Lets the user pick a directory object of the given class; Nothing when the dialog is
    ''' cancelled.
    ''' </summary>
    Private Function ShowAD(ByVal schemaClassFilter As String) As ADLookup
        Using oDlg As New dlgShowAD
            oDlg.SchemaClassFilter = schemaClassFilter
            ' SelectedAD is read before the Using block disposes the dialog; any other result than
            ' OK gives Nothing, and the caller keeps its earlier choice.
            If (oDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Return oDlg.SelectedAD
            End If
        End Using
        Return Nothing
    End Function

#End Region

#Region "Button Methods"

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Shows the shared default instance of the previous step and only hides this form, so its
        ' fields and the lists survive a return.
        frmGenerateUsernames.Show()
        Me.Hide()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Passes the list that the last CreateUsers run bound to lstCreatedUserAccounts, including
        ' the accounts whose status marks a failure.
        Dim frmnext As New frmCreatedUserPrint
        frmnext.UserList = lstCreatedUserAccounts.DataSource
        frmnext.Show()
        Me.Hide()
    End Sub

    Private Sub btnShowAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAD.Click
        Dim selected As ADLookup = ShowAD("organizationalUnit")
        If selected IsNot Nothing Then
            _adSpaceSelected = selected
            ' Only the name is shown; CreateUsers uses the Path kept in the field.
            Me.txtADSpace.Text = _adSpaceSelected.Name
        End If
    End Sub

    Private Sub btnShowGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowGroup.Click
        Dim selected As ADLookup = ShowAD("group")
        If selected IsNot Nothing Then
            _groupSelected = selected
            Me.txtGroup.Text = _groupSelected.Name
        End If
    End Sub

    Private Sub btnHomeFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHomeFolder.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtHomeFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnCreateUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateUsers.Click
        CreateUsers()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Close raises FormClosing, which already shows frmMainMenu; showing a visible form again
        ' leaves it as it is.
        Me.Close()
        frmMainMenu.Show()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file is expected next to the executable, e.g. "C:\Tools\help.chm" for a program
        ' in C:\Tools.
        Help.ShowHelp(Me, IO.Path.GetDirectoryName(Application.ExecutablePath) + "\help.chm")
    End Sub
#End Region

#Region "Form Methods"
    Private Sub frmCreateADUser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any way of closing this form, the title bar included, brings back the main menu.
        frmMainMenu.Show()
    End Sub

    Private Sub frmCreateADUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The browsers stay disabled unless ADManager reports an authenticated user.
        Dim bAuthenticated As Boolean = ADManager.IsUserAuthenticated()
        btnShowAD.Enabled = bAuthenticated
        btnShowGroup.Enabled = bAuthenticated
        ' No delay and ShowAlways let the tip appear at once and change as the mouse moves from
        ' item to item.
        ToolTip1.InitialDelay = 0
        ToolTip1.ShowAlways = True
        ToolTip1.Active = True
        ToolTip1.ReshowDelay = 0
    End Sub
#End Region

#Region "Create"

    ''' <summary>
    ''' Checks that a unit was chosen, reads the options of the form once, then creates the accounts
    ''' one by one, rebinding the result list after each.
    ''' </summary>
    Private Sub CreateUsers()
        If _adSpaceSelected Is Nothing OrElse String.IsNullOrEmpty(_adSpaceSelected.Path) Then
            MsgBox(locRM.GetString("NoADSpaceSelected"))
            Exit Sub
        End If
        Dim oADM As New ADManager()
        Dim lstUser As New List(Of ADUser)
        ' Zero adds no flag; only the never-expires choice sets PasswordDoesNotExpire.
        Dim enableFlags As AdsUserFlags = 0
        If rbtnPassNeverExpires.Checked Then
            enableFlags = AdsUserFlags.PasswordDoesNotExpire
        End If
        ' An unchecked expiry passes Date.MaxValue, which CreateUserAccount writes as never.
        Dim dateExpires As Date = Date.MaxValue
        If chkAccountExpires.Checked Then
            ' .Date drops the time of day, so the chosen day is passed at midnight.
            dateExpires = dtpAccountExpires.Value.Date
        End If
        Dim groupDn As String = ""
        If _groupSelected IsNot Nothing Then
            groupDn = _groupSelected.Path
        End If
        Try
            ' An exception ends the loop: accounts already handled stay listed with their status,
            ' the remaining ones are not tried.
            For Each oCurrUser As ADUser In _usernameList
                ' Each account gets its own folder below the chosen home folder.
                Dim sHomeFolder As String = ""
                If txtHomeFolder.Text <> "" Then
                    ' For a home folder "D:\Home" and user name "jdoe" this gives "D:\Home\jdoe";
                    ' an empty box passes "" and no folder.
                    sHomeFolder = IO.Path.Combine(txtHomeFolder.Text, oCurrUser.UserName)
                End If
                ' The returned text becomes Status, which the tooltip and the draw handler test
                ' for "<!>" to tell failures apart.
                oCurrUser.Status = oADM.CreateUserAccount(_adSpaceSelected.Path, oCurrUser, groupDn, enableFlags, 0, dateExpires, _
                                                          rbtnChangeAtFirstLogon.Checked, txtLogonScript.Text, sHomeFolder, txtHomeDrive.Text)
                lstUser.Add(oCurrUser)
                BindCreatedUsersList(lstUser)
                ' The Next button becomes usable as soon as one account is in the list.
                btnNext.Enabled = lstCreatedUserAccounts.Items.Count > 0
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Tooltips"
    Private Sub lstCreatedUserAccounts_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstCreatedUserAccounts.MouseMove
        Dim index As Integer = lstCreatedUserAccounts.IndexFromPoint(e.X, e.Y)
        ' IndexFromPoint gives -1 when the mouse is below the last item, so the range check skips
        ' the tooltip there.
        If index >= 0 AndAlso index < lstCreatedUserAccounts.Items.Count Then
            Dim oUser As ADUser = lstCreatedUserAccounts.Items(index)
            ' A failed account shows its status, the others their full name.
            If oUser.Status.Contains("<!>") Then
                Me.ToolTip1.SetToolTip(lstCreatedUserAccounts, oUser.Status)
            Else
                Me.ToolTip1.SetToolTip(lstCreatedUserAccounts, oUser.FullName)
            End If
        End If
    End Sub

    Private Sub lstGeneratedUsernames_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstGeneratedUsernames.MouseMove
        Dim index As Integer = lstGeneratedUsernames.IndexFromPoint(e.X, e.Y)
        If index >= 0 AndAlso index < lstGeneratedUsernames.Items.Count Then
            ' Generated entries have no status yet, so only the full name is shown.
            Me.ToolTip1.SetToolTip(lstGeneratedUsernames, CType(lstGeneratedUsernames.Items(index), ADUser).FullName)
        End If
    End Sub
#End Region

#Region "Draw Handler"
    Private Sub lstCreatedUserAccounts_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstCreatedUserAccounts.DrawItem
        ' DrawItem can be raised with index -1, e.g. for an empty list, and then draws nothing.
        If e.Index >= 0 AndAlso e.Index < lstCreatedUserAccounts.Items.Count Then
            Dim oUser As ADUser = lstCreatedUserAccounts.Items(e.Index)
            ' A status holding "<!>" marks an account that could not be created: drawn in red.
            Dim FontBrush As Brush = System.Drawing.Brushes.Black
            If oUser.Status.Contains("<!>") Then
                FontBrush = System.Drawing.Brushes.Red
            End If
            ' DrawBackground paints the selection highlight; the text is drawn over it in black or
            ' red, and no focus rectangle is drawn.
            e.DrawBackground()
            e.Graphics.DrawString(oUser.UserNameAndPassword, e.Font, FontBrush, e.Bounds, StringFormat.GenericDefault)
        End If
    End Sub
#End Region

End Class
