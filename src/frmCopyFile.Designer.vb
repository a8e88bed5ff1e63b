<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopyFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopyFile))
        Me.txtFileToCopy = New System.Windows.Forms.TextBox
        Me.btnFindFile = New System.Windows.Forms.Button
        Me.lblFileToCopy = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBaseFolder = New System.Windows.Forms.TextBox
        Me.btnBaseFolder = New System.Windows.Forms.Button
        Me.chkFolderList = New System.Windows.Forms.CheckedListBox
        Me.lblSubFolders = New System.Windows.Forms.Label
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.bntCopyToSelectedFolders = New System.Windows.Forms.Button
        Me.progFilesCopied = New System.Windows.Forms.ProgressBar
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtFileToCopy
        '
        resources.ApplyResources(Me.txtFileToCopy, "txtFileToCopy")
        Me.txtFileToCopy.Name = "txtFileToCopy"
        '
        'btnFindFile
        '
        resources.ApplyResources(Me.btnFindFile, "btnFindFile")
        Me.btnFindFile.Name = "btnFindFile"
        Me.btnFindFile.UseVisualStyleBackColor = True
        '
        'lblFileToCopy
        '
        resources.ApplyResources(Me.lblFileToCopy, "lblFileToCopy")
        Me.lblFileToCopy.Name = "lblFileToCopy"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtBaseFolder
        '
        resources.ApplyResources(Me.txtBaseFolder, "txtBaseFolder")
        Me.txtBaseFolder.Name = "txtBaseFolder"
        '
        'btnBaseFolder
        '
        resources.ApplyResources(Me.btnBaseFolder, "btnBaseFolder")
        Me.btnBaseFolder.Name = "btnBaseFolder"
        Me.btnBaseFolder.UseVisualStyleBackColor = True
        '
        'chkFolderList
        '
        Me.chkFolderList.CheckOnClick = True
        Me.chkFolderList.FormattingEnabled = True
        resources.ApplyResources(Me.chkFolderList, "chkFolderList")
        Me.chkFolderList.Name = "chkFolderList"
        Me.chkFolderList.Sorted = True
        '
        'lblSubFolders
        '
        resources.ApplyResources(Me.lblSubFolders, "lblSubFolders")
        Me.lblSubFolders.Name = "lblSubFolders"
        '
        'btnSelectAll
        '
        resources.ApplyResources(Me.btnSelectAll, "btnSelectAll")
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'bntCopyToSelectedFolders
        '
        resources.ApplyResources(Me.bntCopyToSelectedFolders, "bntCopyToSelectedFolders")
        Me.bntCopyToSelectedFolders.Name = "bntCopyToSelectedFolders"
        Me.bntCopyToSelectedFolders.UseVisualStyleBackColor = True
        '
        'progFilesCopied
        '
        resources.ApplyResources(Me.progFilesCopied, "progFilesCopied")
        Me.progFilesCopied.Name = "progFilesCopied"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmCopyFile
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.progFilesCopied)
        Me.Controls.Add(Me.bntCopyToSelectedFolders)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.lblSubFolders)
        Me.Controls.Add(Me.chkFolderList)
        Me.Controls.Add(Me.btnBaseFolder)
        Me.Controls.Add(Me.txtBaseFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFileToCopy)
        Me.Controls.Add(Me.btnFindFile)
        Me.Controls.Add(Me.txtFileToCopy)
        Me.Name = "frmCopyFile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFileToCopy As System.Windows.Forms.TextBox
    Friend WithEvents btnFindFile As System.Windows.Forms.Button
    Friend WithEvents lblFileToCopy As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBaseFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBaseFolder As System.Windows.Forms.Button
    Friend WithEvents chkFolderList As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblSubFolders As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents bntCopyToSelectedFolders As System.Windows.Forms.Button
    Friend WithEvents progFilesCopied As System.Windows.Forms.ProgressBar
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
