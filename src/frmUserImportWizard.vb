' Builds a list of users from a text file, gives each one a password from the source chosen by a
' radio button, and passes the list to frmGenerateUsernames. Next checks that the user file
' exists, parses it with ImportUser, and then calls ReadPassWord to fill _passwordList. Passwords
' are assigned and the form is swapped only when ReadPassWord returns True. _passwordList is
' shared state: picking a password file also fills it, but Next always rebuilds it. Cancelling or
' closing the form brings the main menu back.
Imports System.Configuration

Public Class frmUserImportWizard

    Private _importedUser As List(Of ADUser)
    Private _passwordList As List(Of String)
    ''' <summary>
    ''' Message strings are looked up in the resource set of the assembly that holds frmMainMenu.
    ''' </summary>
    Private locRM As New System.Resources.ResourceManager("ADUserImport.MsgStrings", GetType(frmMainMenu).Assembly)

    Private Sub frmUserImportWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' These inputs stay disabled until their radio button is checked; the CheckedChanged
        ' handlers below turn them on and off.
        txtPasswordFile.Enabled = False
        btnPasswordFile.Enabled = False
        txtSameForAll.Enabled = False
        ' The label's text is also the path that ReadPassWord reads for the default list.
        lblDefaultPasswordFile.Text = ConfigurationManager.AppSettings("defaultPassFile")
        TextBox1.Text = frmMainMenu.state.Text
        TextBox1.ForeColor = Color.DarkRed
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If Not IO.File.Exists(txtUserFile.Text) Then
            MsgBox(locRM.GetString("NoUserImportFileSelected"))
            Exit Sub
        End If
        ' The file is read as it is now, whether it was picked or typed.
        _importedUser = ImportUser(txtUserFile.Text)
        ' ImportUser must run first, because the generate option makes one password for each user
        ' in _importedUser.
        If ReadPassWord() Then
            Dim i As Integer = 0
            ' Passwords are matched to users by position; a list shorter than the users gives the
            ' rest the first password, as the update screen does.
            For Each us As ADUser In _importedUser
                If rbtnSameForAll.Checked Then
                    us.PassWord = txtSameForAll.Text
                ElseIf _passwordList.Count > i Then
                    us.PassWord = _passwordList(i)
                Else
                    ' Index 0 exists here because ReadPassWord rejects an empty list for every
                    ' option except generate, and generate makes exactly as many passwords as
                    ' there are users.
                    us.PassWord = _passwordList(0)
                End If
                i += 1
            Next
            frmGenerateUsernames.SetImportedUsers(_importedUser)
            frmGenerateUsernames.Show()
            ' Hide rather than Close, so FormClosed does not fire and the main menu stays hidden.
            Me.Hide()
        End If
    End Sub

    Private Function ReadPassWord() As Boolean
        ' The function's own name holds the result: it starts as True and each failed check sets
        ' it to False after showing a message. Only the first checked option is used.
        ReadPassWord = True
        If rbtnImportFile.Checked Then
            If IO.File.Exists(txtPasswordFile.Text) Then
                _passwordList = ImportPassword(txtPasswordFile.Text)
            Else
                MsgBox(locRM.GetString("NoPasswordImportFileSelected"))
                ReadPassWord = False
            End If
        ElseIf rbtnDefaultList.Checked Then
            If IO.File.Exists(lblDefaultPasswordFile.Text) Then
                _passwordList = ImportPassword(lblDefaultPasswordFile.Text)
            Else
                MsgBox(locRM.GetString("NoDefaultPasswordFileFound"))
                ReadPassWord = False
            End If
        ElseIf rbtnSameForAll.Checked Then
            If txtSameForAll.Text <> "" Then
                _passwordList = New List(Of String)
                _passwordList.Add(txtSameForAll.Text)
            Else
                MsgBox(locRM.GetString("NoSharedPasswordEntered"))
                ReadPassWord = False
            End If
        ElseIf rbtnGenerateStrong.Checked Then
            Dim rndPass As New RandomPassword
            _passwordList = New List(Of String)
            For i As Integer = 1 To _importedUser.Count
                ' Adds one password per imported user, so the positional match in Next covers
                ' everyone.
                _passwordList.Add(rndPass.Generate(8))
            Next
        Else
            MsgBox(locRM.GetString("NoPasswordInputSelected"))
            ReadPassWord = False
        End If
        ' Only the two file options can reach this with an empty list. The shared option always
        ' adds one entry, and generate is excluded because zero users gives zero passwords.
        If ReadPassWord AndAlso _passwordList.Count = 0 AndAlso Not rbtnGenerateStrong.Checked Then
            MsgBox(locRM.GetString("NoPasswordInFile"))
            ReadPassWord = False
        End If
    End Function

    Private Sub btnUserFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserFile.Click
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.FileName = String.Empty
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Next reads the file named in the box, picked here or typed.
            txtUserFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnPasswordFile_Click(sender As System.Object, e As System.EventArgs) Handles btnPasswordFile.Click
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.FileName = String.Empty
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtPasswordFile.Text = OpenFileDialog1.FileName
            If txtPasswordFile.Text <> "" Then
                ' Loads the file as soon as it is picked. Next still reloads it from the text box,
                ' so a path edited after picking is the one used.
                _passwordList = ImportPassword(txtPasswordFile.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Import user from input file of firstname and lastname
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns></returns>
    ''' <remarks>First name and last name should separated by space</remarks>
    Private Function ImportUser(ByVal fileName As String) As List(Of ADUser)
        ImportUser = New List(Of ADUser)
        Dim strArr As String()

        For Each line In IO.File.ReadAllLines(fileName)
            ' Splits on single spaces only. For example, "First Second Last Desc" has four parts,
            ' so FirstName becomes "First Second", LastName "Last" and Description "Desc", and any
            ' parts after the fourth are dropped. Two or three parts give first, last and an
            ' optional description. Lines with one part are skipped.
            strArr = line.Split(New Char() {" "})
            Dim adUser As New ADUser
            If strArr.Length > 1 Then
                If strArr.Length > 3 Then
                    adUser.FirstName = String.Format("{0} {1}", strArr(0), strArr(1))
                    adUser.LastName = strArr(2)
                    ' Leading tabs are removed from the description part.
                    adUser.Description = strArr(3).TrimStart(ControlChars.Tab)
                Else
                    adUser.FirstName = strArr(0)
                    adUser.LastName = strArr(1)
                    If strArr.Length > 2 Then
                        adUser.Description = strArr(2).TrimStart(ControlChars.Tab)
                    End If
                End If
                ImportUser.Add(adUser)
            End If
        Next
    End Function

    ''' <summary>
    ''' Import password from import text file
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportPassword(ByVal fileName As String) As List(Of String)
        ImportPassword = New List(Of String)

        For Each line In IO.File.ReadAllLines(fileName)
            ' Empty and blank lines are skipped so they do not shift which password goes to which
            ' user.
            If line.Trim.Length > 0 Then
                ImportPassword.Add(line.Trim)
            End If
        Next
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing also raises FormClosed, which shows the main menu too.
        Me.Close()
        frmMainMenu.Show()
    End Sub

    Private Sub frmUserImportWizard_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Brings the main menu back however the form is closed, including the window's own close
        ' button.
        frmMainMenu.Show()
    End Sub

    Private Sub rbtnImportFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnImportFile.CheckedChanged
        txtPasswordFile.Enabled = rbtnImportFile.Checked
        btnPasswordFile.Enabled = rbtnImportFile.Checked
    End Sub

    Private Sub rbtnSameForAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnSameForAll.CheckedChanged
        ' The text is read both in ReadPassWord and directly in Next when this option is checked.
        txtSameForAll.Enabled = rbtnSameForAll.Checked
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file is expected in the same folder as the executable.
        Help.ShowHelp(Me, IO.Path.GetDirectoryName(Application.ExecutablePath) & "\help.chm")
    End Sub
End Class
