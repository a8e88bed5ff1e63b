''' <summary>
''' Last step after creating or updating accounts: lists them and prints them with frmUserReport,
''' as one list or as a sheet per account.
''' </summary>
Public Class frmCreatedUserPrint
    Private _userList As List(Of ADUser)

    Public Property UserList() As List(Of ADUser)
        Get
            Return _userList
        End Get
        Set(ByVal value As List(Of ADUser))
            _userList = value
        End Set
    End Property

    Private Sub frmCreatedUserPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstUsers.DisplayMember = "UserNameAndPassword"
        lstUsers.ValueMember = "UserName"
        lstUsers.DataSource = _userList
    End Sub

    ''' <summary>
    ''' ReportType "" prints the list, "SINGLE" a sheet per account.
    ''' </summary>
    Private Sub ShowReport(ByVal reportType As String)
        Dim frmReport As New frmUserReport
        frmReport.UserSrc = New Users(_userList)
        frmReport.ReportType = reportType
        frmReport.Show()
    End Sub

    Private Sub btnPrintList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintList.Click
        ShowReport("")
    End Sub

    Private Sub btnPrintSingle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintSingle.Click
        ShowReport("SINGLE")
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmCreatedUserPrint_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmMainMenu.Show()
    End Sub
End Class
