''' <summary>
''' Serves as the application's main menu. Buttons and matching menu items each open another form
''' (import wizard, copy to home folder, password update, about box) or the help file, and both
''' close controls end this form. On load it shows the registered setting in the state control and
''' saves settings. It then asks ADManager whether the current user is authenticated and shows a
''' localized warning if not. On closing it refreshes the state control and saves settings again, so
''' they persist across runs.
''' </summary>
Public Class frmMainMenu

    Private Sub btnUserImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserImport.Click
        'Show the user import wizard
        frmUserImportWizard.Show()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub frmMainMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'do saving stuff
        state.Text = My.Settings.registered
        ' Saving on close persists any settings changed during the session.
        My.Settings.Save()

    End Sub

    Private Sub frmMainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim UserIdentity As System.Security.Principal.WindowsIdentity
        Dim UserPrincipal As System.Security.Principal.WindowsPrincipal
        Dim resourcemanager As System.Resources.ResourceManager

        ' Mirrors the persisted registration setting in the state control, then saves settings
        ' straight away.
        state.Text = My.Settings.registered
        My.Settings.Save()

        ' The instance is created before the authentication check so that its LastestError can be
        ' read afterwards to choose which message to show.
        Dim ADTest As New ADManager

        UserIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
        UserPrincipal = New System.Security.Principal.WindowsPrincipal(UserIdentity)

        If ADManager.IsUserAuthenticated() = False Then
            ' Messages come from the MsgStrings resource of this assembly. Each one is formatted
            ' with the latest error text as argument 0 and a line break as argument 1.
            resourcemanager = New System.Resources.ResourceManager("ADUserImport.MsgStrings", GetType(frmMainMenu).Assembly)

            ' A non-empty error selects the functions-disabled message; an empty one falls through
            ' to the plain not-authenticated message.
            If ADTest.LastestError <> "" Then
                MsgBox(String.Format(resourcemanager.GetString("ADFunctionsDisabled"), ADTest.LastestError, Environment.NewLine()))
            Else
                MsgBox(String.Format(resourcemanager.GetString("ADUserNotAuthenticated"), ADTest.LastestError, Environment.NewLine()))
            End If
        End If
    End Sub

    Private Sub btnCopyToHomeFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToHomeFolder.Click
        frmCopyFile.Show()

    End Sub

    Private Sub btnUpdateUserPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateUserPassword.Click
        frmUpdatePassword.Show()
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file is looked up in the running executable's folder, so help.chm must be
        ' deployed alongside it.
        System.Windows.Forms.Help.ShowHelp(Me, System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\help.chm")

    End Sub


    Private Sub CopyFilesToHomeFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFilesToHomeFolderToolStripMenuItem.Click
        frmCopyFile.Show()
    End Sub

    Private Sub ImportWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportWizardToolStripMenuItem.Click
        frmUserImportWizard.Show()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub


    Private Sub ShowHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHelpToolStripMenuItem.Click
        System.Windows.Forms.Help.ShowHelp(Me, System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\help.chm")
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
