''' <summary>
''' Holds the ADUser list given to its constructor and returns that same list from GetADUsers, or
''' Nothing after the parameterless constructor.
''' </summary>
Public Class Users
#Region "Private Class Variables"
    Private _userList As List(Of ADUser)
#End Region

#Region "Public Class Constructor"
    Public Sub New()

    End Sub

    Public Sub New(ByVal usrList As List(Of ADUser))
        _userList = usrList
    End Sub

#End Region

#Region "Public Methods"
    Public Function GetADUsers()
        Return _userList
    End Function

#End Region
End Class
