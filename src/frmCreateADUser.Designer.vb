<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateADUser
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateADUser))
        Me.lblGeneratedUsers = New System.Windows.Forms.Label()
        Me.lstGeneratedUsernames = New System.Windows.Forms.ListBox()
        Me.lblADSpace = New System.Windows.Forms.Label()
        Me.txtADSpace = New System.Windows.Forms.TextBox()
        Me.btnShowAD = New System.Windows.Forms.Button()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.txtGroup = New System.Windows.Forms.TextBox()
        Me.btnShowGroup = New System.Windows.Forms.Button()
        Me.grpPasswordProperties = New System.Windows.Forms.GroupBox()
        Me.rbtnChangeAtFirstLogon = New System.Windows.Forms.RadioButton()
        Me.rbtnPassNeverExpires = New System.Windows.Forms.RadioButton()
        Me.chkAccountExpires = New System.Windows.Forms.CheckBox()
        Me.dtpAccountExpires = New System.Windows.Forms.DateTimePicker()
        Me.lblLogonScript = New System.Windows.Forms.Label()
        Me.txtLogonScript = New System.Windows.Forms.TextBox()
        Me.lblHomeFolder = New System.Windows.Forms.Label()
        Me.txtHomeFolder = New System.Windows.Forms.TextBox()
        Me.btnHomeFolder = New System.Windows.Forms.Button()
        Me.lblHomeDrive = New System.Windows.Forms.Label()
        Me.txtHomeDrive = New System.Windows.Forms.TextBox()
        Me.btnCreateUsers = New System.Windows.Forms.Button()
        Me.lblCreatedUsernames = New System.Windows.Forms.Label()
        Me.lstCreatedUserAccounts = New System.Windows.Forms.ListBox()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpPasswordProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblGeneratedUsers
        '
        resources.ApplyResources(Me.lblGeneratedUsers, "lblGeneratedUsers")
        Me.lblGeneratedUsers.Name = "lblGeneratedUsers"
        '
        'lstGeneratedUsernames
        '
        resources.ApplyResources(Me.lstGeneratedUsernames, "lstGeneratedUsernames")
        Me.lstGeneratedUsernames.FormattingEnabled = True
        Me.lstGeneratedUsernames.Name = "lstGeneratedUsernames"
        '
        'lblADSpace
        '
        resources.ApplyResources(Me.lblADSpace, "lblADSpace")
        Me.lblADSpace.Name = "lblADSpace"
        '
        'txtADSpace
        '
        resources.ApplyResources(Me.txtADSpace, "txtADSpace")
        Me.txtADSpace.ReadOnly = True
        Me.txtADSpace.Name = "txtADSpace"
        '
        'btnShowAD
        '
        resources.ApplyResources(Me.btnShowAD, "btnShowAD")
        Me.btnShowAD.Name = "btnShowAD"
        Me.btnShowAD.UseVisualStyleBackColor = True
        '
        'lblGroup
        '
        resources.ApplyResources(Me.lblGroup, "lblGroup")
        Me.lblGroup.Name = "lblGroup"
        '
        'txtGroup
        '
        resources.ApplyResources(Me.txtGroup, "txtGroup")
        Me.txtGroup.ReadOnly = True
        Me.txtGroup.Name = "txtGroup"
        '
        'btnShowGroup
        '
        resources.ApplyResources(Me.btnShowGroup, "btnShowGroup")
        Me.btnShowGroup.Name = "btnShowGroup"
        Me.btnShowGroup.UseVisualStyleBackColor = True
        '
        'grpPasswordProperties
        '
        resources.ApplyResources(Me.grpPasswordProperties, "grpPasswordProperties")
        Me.grpPasswordProperties.Controls.Add(Me.rbtnPassNeverExpires)
        Me.grpPasswordProperties.Controls.Add(Me.rbtnChangeAtFirstLogon)
        Me.grpPasswordProperties.Name = "grpPasswordProperties"
        Me.grpPasswordProperties.TabStop = False
        '
        'rbtnChangeAtFirstLogon
        '
        resources.ApplyResources(Me.rbtnChangeAtFirstLogon, "rbtnChangeAtFirstLogon")
        Me.rbtnChangeAtFirstLogon.Checked = True
        Me.rbtnChangeAtFirstLogon.Name = "rbtnChangeAtFirstLogon"
        Me.rbtnChangeAtFirstLogon.TabStop = True
        Me.rbtnChangeAtFirstLogon.UseVisualStyleBackColor = True
        '
        'rbtnPassNeverExpires
        '
        resources.ApplyResources(Me.rbtnPassNeverExpires, "rbtnPassNeverExpires")
        Me.rbtnPassNeverExpires.Name = "rbtnPassNeverExpires"
        Me.rbtnPassNeverExpires.TabStop = True
        Me.rbtnPassNeverExpires.UseVisualStyleBackColor = True
        '
        'chkAccountExpires
        '
        resources.ApplyResources(Me.chkAccountExpires, "chkAccountExpires")
        Me.chkAccountExpires.UseVisualStyleBackColor = True
        Me.chkAccountExpires.Name = "chkAccountExpires"
        '
        'dtpAccountExpires
        '
        resources.ApplyResources(Me.dtpAccountExpires, "dtpAccountExpires")
        Me.dtpAccountExpires.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpAccountExpires.Name = "dtpAccountExpires"
        '
        'lblLogonScript
        '
        resources.ApplyResources(Me.lblLogonScript, "lblLogonScript")
        Me.lblLogonScript.Name = "lblLogonScript"
        '
        'txtLogonScript
        '
        resources.ApplyResources(Me.txtLogonScript, "txtLogonScript")
        Me.txtLogonScript.Name = "txtLogonScript"
        '
        'lblHomeFolder
        '
        resources.ApplyResources(Me.lblHomeFolder, "lblHomeFolder")
        Me.lblHomeFolder.Name = "lblHomeFolder"
        '
        'txtHomeFolder
        '
        resources.ApplyResources(Me.txtHomeFolder, "txtHomeFolder")
        Me.txtHomeFolder.Name = "txtHomeFolder"
        '
        'btnHomeFolder
        '
        resources.ApplyResources(Me.btnHomeFolder, "btnHomeFolder")
        Me.btnHomeFolder.Name = "btnHomeFolder"
        Me.btnHomeFolder.UseVisualStyleBackColor = True
        '
        'lblHomeDrive
        '
        resources.ApplyResources(Me.lblHomeDrive, "lblHomeDrive")
        Me.lblHomeDrive.Name = "lblHomeDrive"
        '
        'txtHomeDrive
        '
        resources.ApplyResources(Me.txtHomeDrive, "txtHomeDrive")
        Me.txtHomeDrive.Name = "txtHomeDrive"
        '
        'btnCreateUsers
        '
        resources.ApplyResources(Me.btnCreateUsers, "btnCreateUsers")
        Me.btnCreateUsers.Name = "btnCreateUsers"
        Me.btnCreateUsers.UseVisualStyleBackColor = True
        '
        'lblCreatedUsernames
        '
        resources.ApplyResources(Me.lblCreatedUsernames, "lblCreatedUsernames")
        Me.lblCreatedUsernames.Name = "lblCreatedUsernames"
        '
        'lstCreatedUserAccounts
        '
        resources.ApplyResources(Me.lstCreatedUserAccounts, "lstCreatedUserAccounts")
        Me.lstCreatedUserAccounts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstCreatedUserAccounts.FormattingEnabled = True
        Me.lstCreatedUserAccounts.Name = "lstCreatedUserAccounts"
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
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        '
        'FolderBrowserDialog1
        '
        '
        'frmCreateADUser
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lstCreatedUserAccounts)
        Me.Controls.Add(Me.lblCreatedUsernames)
        Me.Controls.Add(Me.btnCreateUsers)
        Me.Controls.Add(Me.txtHomeDrive)
        Me.Controls.Add(Me.lblHomeDrive)
        Me.Controls.Add(Me.btnHomeFolder)
        Me.Controls.Add(Me.txtHomeFolder)
        Me.Controls.Add(Me.lblHomeFolder)
        Me.Controls.Add(Me.txtLogonScript)
        Me.Controls.Add(Me.lblLogonScript)
        Me.Controls.Add(Me.dtpAccountExpires)
        Me.Controls.Add(Me.chkAccountExpires)
        Me.Controls.Add(Me.grpPasswordProperties)
        Me.Controls.Add(Me.btnShowGroup)
        Me.Controls.Add(Me.txtGroup)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.btnShowAD)
        Me.Controls.Add(Me.txtADSpace)
        Me.Controls.Add(Me.lblADSpace)
        Me.Controls.Add(Me.lstGeneratedUsernames)
        Me.Controls.Add(Me.lblGeneratedUsers)
        Me.Name = "frmCreateADUser"
        Me.grpPasswordProperties.ResumeLayout(False)
        Me.grpPasswordProperties.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGeneratedUsers As System.Windows.Forms.Label
    Friend WithEvents lstGeneratedUsernames As System.Windows.Forms.ListBox
    Friend WithEvents lblADSpace As System.Windows.Forms.Label
    Friend WithEvents txtADSpace As System.Windows.Forms.TextBox
    Friend WithEvents btnShowAD As System.Windows.Forms.Button
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents txtGroup As System.Windows.Forms.TextBox
    Friend WithEvents btnShowGroup As System.Windows.Forms.Button
    Friend WithEvents grpPasswordProperties As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnChangeAtFirstLogon As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPassNeverExpires As System.Windows.Forms.RadioButton
    Friend WithEvents chkAccountExpires As System.Windows.Forms.CheckBox
    Friend WithEvents dtpAccountExpires As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblLogonScript As System.Windows.Forms.Label
    Friend WithEvents txtLogonScript As System.Windows.Forms.TextBox
    Friend WithEvents lblHomeFolder As System.Windows.Forms.Label
    Friend WithEvents txtHomeFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnHomeFolder As System.Windows.Forms.Button
    Friend WithEvents lblHomeDrive As System.Windows.Forms.Label
    Friend WithEvents txtHomeDrive As System.Windows.Forms.TextBox
    Friend WithEvents btnCreateUsers As System.Windows.Forms.Button
    Friend WithEvents lblCreatedUsernames As System.Windows.Forms.Label
    Friend WithEvents lstCreatedUserAccounts As System.Windows.Forms.ListBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
