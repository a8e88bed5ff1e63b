' Shows a ReportViewer report of the users that UserSrc.GetADUsers returns. It uses a layout for
' the current UI culture from the application base directory when that file exists, and otherwise
' falls back to the neutral layout. Callers set ReportType, and optionally UserSrc, before the
' form loads.
Imports System.IO
Imports System.Globalization
Imports System.Threading
Public Class frmUserReport
    Private _UserSrc As New Users
    Private _reportType As String
    Public Property ReportType As String
        Get
            Return _reportType
        End Get
        Set(ByVal value As String)
            _reportType = value
        End Set
    End Property
    Public Property UserSrc As Users
        Get
            Return _UserSrc
        End Get
        Set(ByVal value As Users)
            _UserSrc = value
        End Set
    End Property

    ''' <summary>
    ''' Everything happens on Load, so ReportType and UserSrc must be set before the form is shown.
    ''' </summary>
    Private Sub frmUserReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ci As CultureInfo = Thread.CurrentThread.CurrentUICulture
        ' For a UI culture named en-US this looks for Userlist.en-US.rdlc and
        ' UserListSingle.en-US.rdlc.
        Dim rdlcFileName As String = String.Format("Userlist.{0}.rdlc", ci.Name)
        Dim rdlcFileNameSingle As String = String.Format("UserListSingle.{0}.rdlc", ci.Name)

        ' Set a default report if a specific resource is not found.
        If Not File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, rdlcFileName)) Then
            rdlcFileName = "Userlist.rdlc"
        End If
        If Not File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, rdlcFileNameSingle)) Then
            rdlcFileNameSingle = "UserListSingle.rdlc"
        End If

        ' Retrieve the user data
        BindingSource.DataSource = UserSrc.GetADUsers

        ' Set the data and display the report.
        If ReportType = "SINGLE" Then
            ' Only the exact value "SINGLE" picks the single-user layout; any other value,
            ' including Nothing, picks the list layout.
            ReportViewer1.LocalReport.ReportPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, rdlcFileNameSingle)
        Else
            ReportViewer1.LocalReport.ReportPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, rdlcFileName)
        End If

        ReportViewer1.RefreshReport()
    End Sub
End Class
