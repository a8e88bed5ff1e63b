Imports System.IO
Imports ADUserImport

''' <summary>
''' The copy file to home folders screen on folders made for the purpose.
''' </summary>
Public Class CopyFileTests
    Inherits ScreenTests

    ''' <summary>
    ''' Drives the copy-file screen against three new folders, ann, bob and carl, made under a base
    ''' folder in the temp directory. The base folder is named with a fresh GUID, so each test gets
    ''' its own tree. The tests set the text fields and the list directly instead of going through
    ''' the folder dialogs, then press buttons and check the files, the checked items and the
    ''' progress bar.
    ''' </summary>
    Private ReadOnly _screen As frmCopyFile = _forms.frmCopyFile
    Private ReadOnly _folders As String()

    Public Sub New()
        Dim baseFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        ' The three full paths are kept in creation order, and the tests index them as 0 for ann,
        ' 1 for bob and 2 for carl.
        _folders = {"ann", "bob", "carl"}.Select(Function(n) Directory.CreateDirectory(Path.Combine(baseFolder, n)).FullName).ToArray()
        ' The file to copy sits in the base folder itself, so GetDirectories below lists only the
        ' three subfolders.
        Dim fileToCopy As String = Path.Combine(baseFolder, "welcome.txt")
        File.WriteAllText(fileToCopy, "Welcome")
        _screen.Show()
        _screen.txtFileToCopy.Text = fileToCopy
        ' What the base folder button does once its dialog has given the folder.
        _screen.txtBaseFolder.Text = baseFolder
        _screen.chkFolderList.Items.AddRange(Directory.GetDirectories(baseFolder))
    End Sub

    <Fact>
    Public Sub SelectAllChecksEveryFolderAndASecondPressClearsThem()
        _screen.btnSelectAll.PerformClick()
        Assert.Equal(3, _screen.chkFolderList.CheckedItems.Count)
        _screen.btnSelectAll.PerformClick()
        Assert.Equal(0, _screen.chkFolderList.CheckedItems.Count)
    End Sub

    <Fact>
    Public Sub CopiesTheFileIntoTheCheckedFoldersAndFillsTheProgressBar()
        _screen.chkFolderList.SetItemChecked(0, True)
        _screen.chkFolderList.SetItemChecked(2, True)
        _screen.bntCopyToSelectedFolders.PerformClick()

        Assert.True(File.Exists(Path.Combine(_folders(0), "welcome.txt")))
        Assert.False(File.Exists(Path.Combine(_folders(1), "welcome.txt")))
        Assert.True(File.Exists(Path.Combine(_folders(2), "welcome.txt")))
        ' With two folders checked, the bar ends full, Maximum equals Value, and that value is the
        ' count of copies, 2.
        Assert.Equal(_screen.progFilesCopied.Maximum, _screen.progFilesCopied.Value)
        Assert.Equal(2, _screen.progFilesCopied.Value)
    End Sub

    <Fact>
    Public Sub AFileAlreadyThereIsReplacedAndTheOthersCopied()
        ' Folder 0 already holds an older welcome.txt, so the copy must overwrite it rather than
        ' fail or skip it.
        File.WriteAllText(Path.Combine(_folders(0), "welcome.txt"), "Old")
        _screen.btnSelectAll.PerformClick()
        _screen.bntCopyToSelectedFolders.PerformClick()
        Assert.All(_folders, Sub(f) Assert.Equal("Welcome", File.ReadAllText(Path.Combine(f, "welcome.txt"))))
    End Sub

    <Fact>
    Public Sub CloseLeavesTheMainMenuOpen()
        Dim menu As frmMainMenu = _forms.frmMainMenu
        menu.Show()
        _screen.btnClose.PerformClick()
        Assert.False(_screen.Visible)
        Assert.True(menu.Visible)
    End Sub
End Class
