<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreatedUserPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreatedUserPrint))
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.btnPrintList = New System.Windows.Forms.Button()
        Me.btnPrintSingle = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblUsers
        '
        resources.ApplyResources(Me.lblUsers, "lblUsers")
        Me.lblUsers.Name = "lblUsers"
        '
        'lstUsers
        '
        resources.ApplyResources(Me.lstUsers, "lstUsers")
        Me.lstUsers.FormattingEnabled = True
        Me.lstUsers.Name = "lstUsers"
        '
        'btnPrintList
        '
        resources.ApplyResources(Me.btnPrintList, "btnPrintList")
        Me.btnPrintList.Name = "btnPrintList"
        Me.btnPrintList.UseVisualStyleBackColor = True
        '
        'btnPrintSingle
        '
        resources.ApplyResources(Me.btnPrintSingle, "btnPrintSingle")
        Me.btnPrintSingle.Name = "btnPrintSingle"
        Me.btnPrintSingle.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmCreatedUserPrint
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrintSingle)
        Me.Controls.Add(Me.btnPrintList)
        Me.Controls.Add(Me.lstUsers)
        Me.Controls.Add(Me.lblUsers)
        Me.Name = "frmCreatedUserPrint"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUsers As System.Windows.Forms.Label
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents btnPrintList As System.Windows.Forms.Button
    Friend WithEvents btnPrintSingle As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
