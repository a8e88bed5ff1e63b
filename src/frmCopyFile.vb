' Copies one chosen file into any number of subfolders of a chosen base folder. Picking a base
' folder lists its subfolders in a checked list, and a toggle button checks or clears them all.
' The copy button writes the file into each checked folder while a progress bar counts the copies.
Imports System.IO
Public Class frmCopyFile

    Private Sub btnFindFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFile.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFileToCopy.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnBaseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaseFolder.Click
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtBaseFolder.Text = FolderBrowserDialog1.SelectedPath
            If txtBaseFolder.Text <> "" Then
                ' Only direct subfolders are listed, and they are appended to any items already in
                ' the list.
                Dim subfolders() As String = Directory.GetDirectories(txtBaseFolder.Text)
                chkFolderList.Items.AddRange(subfolders)
            End If
        End If
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' Tag holds the toggle state: the first click checks every folder, and each later click
        ' flips between clearing and checking.
        If btnSelectAll.Tag Is Nothing Then
            btnSelectAll.Tag = True
        Else
            btnSelectAll.Tag = Not btnSelectAll.Tag
        End If
        Dim i As Integer
        For i = 0 To chkFolderList.Items.Count - 1
            chkFolderList.SetItemChecked(i, CBool(btnSelectAll.Tag))
        Next
    End Sub

    Private Sub bntCopyToSelectedFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntCopyToSelectedFolders.Click
        If chkFolderList.CheckedItems.Count > 0 Then
            ' The bar is emptied before its maximum is set to the number of checked folders, so
            ' each copy advances it by one step.
            progFilesCopied.Maximum = 1
            progFilesCopied.Value = 0
            progFilesCopied.Maximum = chkFolderList.CheckedItems.Count
            For Each chkFolder As String In chkFolderList.CheckedItems
                ' A file of the same name already in the folder is replaced.
                File.Copy(txtFileToCopy.Text, Path.Combine(chkFolder, Path.GetFileName(txtFileToCopy.Text)), True)
                progFilesCopied.Increment(1)
            Next
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
