<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserImportWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserImportWizard))
        Me.lblUserFile = New System.Windows.Forms.Label
        Me.btnUserFile = New System.Windows.Forms.Button
        Me.txtUserFile = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.grpPassWords = New System.Windows.Forms.GroupBox
        Me.txtSameForAll = New System.Windows.Forms.TextBox
        Me.lblDefaultPasswordFile = New System.Windows.Forms.Label
        Me.txtPasswordFile = New System.Windows.Forms.TextBox
        Me.btnPasswordFile = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbtnGenerateStrong = New System.Windows.Forms.RadioButton
        Me.rbtnSameForAll = New System.Windows.Forms.RadioButton
        Me.rbtnDefaultList = New System.Windows.Forms.RadioButton
        Me.rbtnImportFile = New System.Windows.Forms.RadioButton
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.grpPassWords.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUserFile
        '
        resources.ApplyResources(Me.lblUserFile, "lblUserFile")
        Me.lblUserFile.Name = "lblUserFile"
        '
        'btnUserFile
        '
        resources.ApplyResources(Me.btnUserFile, "btnUserFile")
        Me.btnUserFile.Name = "btnUserFile"
        Me.btnUserFile.UseVisualStyleBackColor = True
        '
        'txtUserFile
        '
        resources.ApplyResources(Me.txtUserFile, "txtUserFile")
        Me.txtUserFile.Name = "txtUserFile"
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
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.ForeColor = System.Drawing.Color.DarkRed
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        '
        'frmUserImportWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.grpPassWords)
        Me.Controls.Add(Me.txtUserFile)
        Me.Controls.Add(Me.btnUserFile)
        Me.Controls.Add(Me.lblUserFile)
        Me.Name = "frmUserImportWizard"
        Me.grpPassWords.ResumeLayout(False)
        Me.grpPassWords.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUserFile As System.Windows.Forms.Label
    Friend WithEvents btnUserFile As System.Windows.Forms.Button
    Friend WithEvents txtUserFile As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpPassWords As System.Windows.Forms.GroupBox
    Friend WithEvents txtPasswordFile As System.Windows.Forms.TextBox
    Friend WithEvents btnPasswordFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtnGenerateStrong As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSameForAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDefaultList As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnImportFile As System.Windows.Forms.RadioButton
    Friend WithEvents lblDefaultPasswordFile As System.Windows.Forms.Label
    Friend WithEvents txtSameForAll As System.Windows.Forms.TextBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
