<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenerateUsernames
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGenerateUsernames))
        Me.lblImportedUsers = New System.Windows.Forms.Label()
        Me.lblUserNameLength = New System.Windows.Forms.Label()
        Me.lstImportedUserNames = New System.Windows.Forms.ListBox()
        Me.lstGeneratedUsernames = New System.Windows.Forms.ListBox()
        Me.lblGeneratedUsernames = New System.Windows.Forms.Label()
        Me.numMaxLength = New System.Windows.Forms.NumericUpDown()
        Me.lblFirstLastCombi = New System.Windows.Forms.Label()
        Me.cmbFirstLastCombination = New System.Windows.Forms.ComboBox()
        Me.lblUsernamePrefix = New System.Windows.Forms.Label()
        Me.txtUsernamePrefix = New System.Windows.Forms.TextBox()
        Me.lblReplaceDescription = New System.Windows.Forms.Label()
        Me.txtReplaceDescription = New System.Windows.Forms.TextBox()
        Me.btnGenerateUSernames = New System.Windows.Forms.Button()
        Me.btnEditUsername = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblValidateMsg = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        CType(Me.numMaxLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblImportedUsers
        '
        resources.ApplyResources(Me.lblImportedUsers, "lblImportedUsers")
        Me.lblImportedUsers.Name = "lblImportedUsers"
        '
        'lblUserNameLength
        '
        resources.ApplyResources(Me.lblUserNameLength, "lblUserNameLength")
        Me.lblUserNameLength.Name = "lblUserNameLength"
        '
        'lstImportedUserNames
        '
        resources.ApplyResources(Me.lstImportedUserNames, "lstImportedUserNames")
        Me.lstImportedUserNames.FormattingEnabled = True
        Me.lstImportedUserNames.Items.AddRange(New Object() {resources.GetString("lstImportedUserNames.Items"), resources.GetString("lstImportedUserNames.Items1"), resources.GetString("lstImportedUserNames.Items2"), resources.GetString("lstImportedUserNames.Items3"), resources.GetString("lstImportedUserNames.Items4")})
        Me.lstImportedUserNames.Name = "lstImportedUserNames"
        '
        'lstGeneratedUsernames
        '
        resources.ApplyResources(Me.lstGeneratedUsernames, "lstGeneratedUsernames")
        Me.lstGeneratedUsernames.FormattingEnabled = True
        Me.lstGeneratedUsernames.Name = "lstGeneratedUsernames"
        '
        'lblGeneratedUsernames
        '
        resources.ApplyResources(Me.lblGeneratedUsernames, "lblGeneratedUsernames")
        Me.lblGeneratedUsernames.Name = "lblGeneratedUsernames"
        '
        'numMaxLength
        '
        resources.ApplyResources(Me.numMaxLength, "numMaxLength")
        Me.numMaxLength.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numMaxLength.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numMaxLength.Name = "numMaxLength"
        Me.numMaxLength.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblFirstLastCombi
        '
        resources.ApplyResources(Me.lblFirstLastCombi, "lblFirstLastCombi")
        Me.lblFirstLastCombi.Name = "lblFirstLastCombi"
        '
        'cmbFirstLastCombination
        '
        Me.cmbFirstLastCombination.FormattingEnabled = True
        Me.cmbFirstLastCombination.Items.AddRange(New Object() {resources.GetString("cmbFirstLastCombination.Items"), resources.GetString("cmbFirstLastCombination.Items1"), resources.GetString("cmbFirstLastCombination.Items2"), resources.GetString("cmbFirstLastCombination.Items3")})
        resources.ApplyResources(Me.cmbFirstLastCombination, "cmbFirstLastCombination")
        Me.cmbFirstLastCombination.Name = "cmbFirstLastCombination"
        '
        'lblUsernamePrefix
        '
        resources.ApplyResources(Me.lblUsernamePrefix, "lblUsernamePrefix")
        Me.lblUsernamePrefix.Name = "lblUsernamePrefix"
        '
        'txtUsernamePrefix
        '
        resources.ApplyResources(Me.txtUsernamePrefix, "txtUsernamePrefix")
        Me.txtUsernamePrefix.Name = "txtUsernamePrefix"
        '
        'lblReplaceDescription
        '
        resources.ApplyResources(Me.lblReplaceDescription, "lblReplaceDescription")
        Me.lblReplaceDescription.Name = "lblReplaceDescription"
        '
        'txtReplaceDescription
        '
        resources.ApplyResources(Me.txtReplaceDescription, "txtReplaceDescription")
        Me.txtReplaceDescription.Name = "txtReplaceDescription"
        '
        'btnGenerateUSernames
        '
        resources.ApplyResources(Me.btnGenerateUSernames, "btnGenerateUSernames")
        Me.btnGenerateUSernames.Name = "btnGenerateUSernames"
        Me.btnGenerateUSernames.UseVisualStyleBackColor = True
        '
        'btnEditUsername
        '
        resources.ApplyResources(Me.btnEditUsername, "btnEditUsername")
        Me.btnEditUsername.Name = "btnEditUsername"
        Me.btnEditUsername.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.Name = "btnBack"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblValidateMsg
        '
        Me.lblValidateMsg.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblValidateMsg, "lblValidateMsg")
        Me.lblValidateMsg.Name = "lblValidateMsg"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.ForeColor = System.Drawing.Color.DarkRed
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmGenerateUsernames
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblValidateMsg)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnEditUsername)
        Me.Controls.Add(Me.btnGenerateUSernames)
        Me.Controls.Add(Me.txtReplaceDescription)
        Me.Controls.Add(Me.lblReplaceDescription)
        Me.Controls.Add(Me.txtUsernamePrefix)
        Me.Controls.Add(Me.lblUsernamePrefix)
        Me.Controls.Add(Me.cmbFirstLastCombination)
        Me.Controls.Add(Me.lblFirstLastCombi)
        Me.Controls.Add(Me.numMaxLength)
        Me.Controls.Add(Me.lblGeneratedUsernames)
        Me.Controls.Add(Me.lstGeneratedUsernames)
        Me.Controls.Add(Me.lstImportedUserNames)
        Me.Controls.Add(Me.lblUserNameLength)
        Me.Controls.Add(Me.lblImportedUsers)
        Me.Name = "frmGenerateUsernames"
        CType(Me.numMaxLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblImportedUsers As System.Windows.Forms.Label
    Friend WithEvents lblUserNameLength As System.Windows.Forms.Label
    Friend WithEvents lstImportedUserNames As System.Windows.Forms.ListBox
    Friend WithEvents lstGeneratedUsernames As System.Windows.Forms.ListBox
    Friend WithEvents lblGeneratedUsernames As System.Windows.Forms.Label
    Friend WithEvents numMaxLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFirstLastCombi As System.Windows.Forms.Label
    Friend WithEvents cmbFirstLastCombination As System.Windows.Forms.ComboBox
    Friend WithEvents lblUsernamePrefix As System.Windows.Forms.Label
    Friend WithEvents txtUsernamePrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblReplaceDescription As System.Windows.Forms.Label
    Friend WithEvents txtReplaceDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnGenerateUSernames As System.Windows.Forms.Button
    Friend WithEvents btnEditUsername As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblValidateMsg As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
