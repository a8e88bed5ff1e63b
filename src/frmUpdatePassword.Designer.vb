<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdatePassword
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdatePassword))
        Me.lblUpdatedUsernames = New System.Windows.Forms.Label()
        Me.lstUpdatedUserAccounts = New System.Windows.Forms.ListBox()
        Me.lstUnitUsernames = New System.Windows.Forms.ListBox()
        Me.lblUnitUsernames = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpPassWords = New System.Windows.Forms.GroupBox()
        Me.txtSameForAll = New System.Windows.Forms.TextBox()
        Me.lblDefaultPasswordFile = New System.Windows.Forms.Label()
        Me.txtPasswordFile = New System.Windows.Forms.TextBox()
        Me.btnPasswordFile = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbtnGenerateStrong = New System.Windows.Forms.RadioButton()
        Me.rbtnSameForAll = New System.Windows.Forms.RadioButton()
        Me.rbtnDefaultList = New System.Windows.Forms.RadioButton()
        Me.rbtnImportFile = New System.Windows.Forms.RadioButton()
        Me.txtADSpace = New System.Windows.Forms.TextBox()
        Me.btnShowAD = New System.Windows.Forms.Button()
        Me.lblADSpace = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.grpPasswordProperties = New System.Windows.Forms.GroupBox()
        Me.rbtnPassNeverExpires = New System.Windows.Forms.RadioButton()
        Me.rbtnChangeAtFirstLogon = New System.Windows.Forms.RadioButton()
        Me.btnUpdateUsers = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpPassWords.SuspendLayout()
        Me.grpPasswordProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUpdatedUsernames
        '
        resources.ApplyResources(Me.lblUpdatedUsernames, "lblUpdatedUsernames")
        Me.lblUpdatedUsernames.Name = "lblUpdatedUsernames"
        '
        'lstUpdatedUserAccounts
        '
        resources.ApplyResources(Me.lstUpdatedUserAccounts, "lstUpdatedUserAccounts")
        Me.lstUpdatedUserAccounts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstUpdatedUserAccounts.FormattingEnabled = True
        Me.lstUpdatedUserAccounts.Name = "lstUpdatedUserAccounts"
        '
        'lstUnitUsernames
        '
        resources.ApplyResources(Me.lstUnitUsernames, "lstUnitUsernames")
        Me.lstUnitUsernames.FormattingEnabled = True
        Me.lstUnitUsernames.Name = "lstUnitUsernames"
        Me.lstUnitUsernames.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        '
        'lblUnitUsernames
        '
        resources.ApplyResources(Me.lblUnitUsernames, "lblUnitUsernames")
        Me.lblUnitUsernames.Name = "lblUnitUsernames"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'grpPassWords
        '
        resources.ApplyResources(Me.grpPassWords, "grpPassWords")
        Me.grpPassWords.Controls.Add(Me.txtSameForAll)
        Me.grpPassWords.Controls.Add(Me.lblDefaultPasswordFile)
        Me.grpPassWords.Controls.Add(Me.txtPasswordFile)
        Me.grpPassWords.Controls.Add(Me.btnPasswordFile)
        Me.grpPassWords.Controls.Add(Me.Label1)
        Me.grpPassWords.Controls.Add(Me.rbtnGenerateStrong)
        Me.grpPassWords.Controls.Add(Me.rbtnSameForAll)
        Me.grpPassWords.Controls.Add(Me.rbtnDefaultList)
        Me.grpPassWords.Controls.Add(Me.rbtnImportFile)
        Me.grpPassWords.Name = "grpPassWords"
        Me.grpPassWords.TabStop = False
        '
        'txtSameForAll
        '
        resources.ApplyResources(Me.txtSameForAll, "txtSameForAll")
        Me.txtSameForAll.Name = "txtSameForAll"
        '
        'lblDefaultPasswordFile
        '
        resources.ApplyResources(Me.lblDefaultPasswordFile, "lblDefaultPasswordFile")
        Me.lblDefaultPasswordFile.Name = "lblDefaultPasswordFile"
        '
        'txtPasswordFile
        '
        resources.ApplyResources(Me.txtPasswordFile, "txtPasswordFile")
        Me.txtPasswordFile.Name = "txtPasswordFile"
        '
        'btnPasswordFile
        '
        resources.ApplyResources(Me.btnPasswordFile, "btnPasswordFile")
        Me.btnPasswordFile.Name = "btnPasswordFile"
        Me.btnPasswordFile.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rbtnGenerateStrong
        '
        resources.ApplyResources(Me.rbtnGenerateStrong, "rbtnGenerateStrong")
        Me.rbtnGenerateStrong.Name = "rbtnGenerateStrong"
        Me.rbtnGenerateStrong.TabStop = True
        Me.rbtnGenerateStrong.UseVisualStyleBackColor = True
        '
        'rbtnSameForAll
        '
        resources.ApplyResources(Me.rbtnSameForAll, "rbtnSameForAll")
        Me.rbtnSameForAll.Name = "rbtnSameForAll"
        Me.rbtnSameForAll.TabStop = True
        Me.rbtnSameForAll.UseVisualStyleBackColor = True
        '
        'rbtnDefaultList
        '
        resources.ApplyResources(Me.rbtnDefaultList, "rbtnDefaultList")
        Me.rbtnDefaultList.Name = "rbtnDefaultList"
        Me.rbtnDefaultList.TabStop = True
        Me.rbtnDefaultList.UseVisualStyleBackColor = True
        '
        'rbtnImportFile
        '
        resources.ApplyResources(Me.rbtnImportFile, "rbtnImportFile")
        Me.rbtnImportFile.Name = "rbtnImportFile"
        Me.rbtnImportFile.TabStop = True
        Me.rbtnImportFile.UseVisualStyleBackColor = True
        '
        'txtADSpace
        '
        resources.ApplyResources(Me.txtADSpace, "txtADSpace")
        Me.txtADSpace.Name = "txtADSpace"
        '
        'btnShowAD
        '
        resources.ApplyResources(Me.btnShowAD, "btnShowAD")
        Me.btnShowAD.Name = "btnShowAD"
        Me.btnShowAD.UseVisualStyleBackColor = True
        '
        'lblADSpace
        '
        resources.ApplyResources(Me.lblADSpace, "lblADSpace")
        Me.lblADSpace.Name = "lblADSpace"
        '
        'OpenFileDialog1
        '
        '
        'lblUsers
        '
        resources.ApplyResources(Me.lblUsers, "lblUsers")
        Me.lblUsers.Name = "lblUsers"
        '
        'grpPasswordProperties
        '
        Me.grpPasswordProperties.Controls.Add(Me.rbtnPassNeverExpires)
        Me.grpPasswordProperties.Controls.Add(Me.rbtnChangeAtFirstLogon)
        resources.ApplyResources(Me.grpPasswordProperties, "grpPasswordProperties")
        Me.grpPasswordProperties.Name = "grpPasswordProperties"
        Me.grpPasswordProperties.TabStop = False
        '
        'rbtnPassNeverExpires
        '
        resources.ApplyResources(Me.rbtnPassNeverExpires, "rbtnPassNeverExpires")
        Me.rbtnPassNeverExpires.Name = "rbtnPassNeverExpires"
        Me.rbtnPassNeverExpires.TabStop = True
        Me.rbtnPassNeverExpires.UseVisualStyleBackColor = True
        '
        'rbtnChangeAtFirstLogon
        '
        resources.ApplyResources(Me.rbtnChangeAtFirstLogon, "rbtnChangeAtFirstLogon")
        Me.rbtnChangeAtFirstLogon.Checked = True
        Me.rbtnChangeAtFirstLogon.Name = "rbtnChangeAtFirstLogon"
        Me.rbtnChangeAtFirstLogon.TabStop = True
        Me.rbtnChangeAtFirstLogon.UseVisualStyleBackColor = True
        '
        'btnUpdateUsers
        '
        resources.ApplyResources(Me.btnUpdateUsers, "btnUpdateUsers")
        Me.btnUpdateUsers.Name = "btnUpdateUsers"
        Me.btnUpdateUsers.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmUpdatePassword
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnUpdateUsers)
        Me.Controls.Add(Me.grpPasswordProperties)
        Me.Controls.Add(Me.lblUsers)
        Me.Controls.Add(Me.lblADSpace)
        Me.Controls.Add(Me.txtADSpace)
        Me.Controls.Add(Me.btnShowAD)
        Me.Controls.Add(Me.grpPassWords)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblUpdatedUsernames)
        Me.Controls.Add(Me.lstUpdatedUserAccounts)
        Me.Controls.Add(Me.lstUnitUsernames)
        Me.Controls.Add(Me.lblUnitUsernames)
        Me.Name = "frmUpdatePassword"
        Me.grpPassWords.ResumeLayout(False)
        Me.grpPassWords.PerformLayout()
        Me.grpPasswordProperties.ResumeLayout(False)
        Me.grpPasswordProperties.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUpdatedUsernames As System.Windows.Forms.Label
    Friend WithEvents lstUpdatedUserAccounts As System.Windows.Forms.ListBox
    Friend WithEvents lstUnitUsernames As System.Windows.Forms.ListBox
    Friend WithEvents lblUnitUsernames As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpPassWords As System.Windows.Forms.GroupBox
    Friend WithEvents txtSameForAll As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultPasswordFile As System.Windows.Forms.Label
    Friend WithEvents txtPasswordFile As System.Windows.Forms.TextBox
    Friend WithEvents btnPasswordFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtnGenerateStrong As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSameForAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDefaultList As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnImportFile As System.Windows.Forms.RadioButton
    Friend WithEvents txtADSpace As System.Windows.Forms.TextBox
    Friend WithEvents btnShowAD As System.Windows.Forms.Button
    Friend WithEvents lblADSpace As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblUsers As System.Windows.Forms.Label
    Friend WithEvents grpPasswordProperties As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnPassNeverExpires As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnChangeAtFirstLogon As System.Windows.Forms.RadioButton
    Friend WithEvents btnUpdateUsers As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
