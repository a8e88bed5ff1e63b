''' <summary>
''' Carries one account's names, description, user name and password to and from ADManager.
''' ADManager reads UserName for samAccountName and userPrincipalName, FullName for the CN and
''' displayName, and PassWord for SetPassword. FindMembersInOU fills the name and description
''' properties from directory entries.
''' </summary>
Public Class ADUser
    'Used to store information for ADUser account creation
#Region "Private Class Variables"
    Private _firstName As String
    Private _lastName As String
    Private _description As String
    Private _userName As String
    Private _passWord As String
    Private _status As String
#End Region

#Region "Public Class Properties"
    Public Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            _firstName = value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            _lastName = value
        End Set
    End Property

    ''' <summary>
    ''' Joins first and last name with one space; a missing part formats as empty, so FirstName
    ''' "Ann" with no LastName gives "Ann " with a trailing space.
    ''' </summary>
    ReadOnly Property FullName() As String
        Get
            Return String.Format("{0} {1}", _firstName, _lastName)
        End Get
    End Property

    ''' <summary>
    ''' Yields the user name and password separated by " / ".
    ''' </summary>
    ReadOnly Property UserNameAndPassword() As String
        Get
            Return String.Format("{0} / {1}", _userName, _passWord)
        End Get
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
        End Set
    End Property

    Public Property PassWord() As String
        Get
            Return _passWord
        End Get
        Set(ByVal value As String)
            _passWord = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = value
        End Set
    End Property
#End Region

#Region "Public Class Constructors"
    ''' <summary>
    ''' Status is not set here and stays Nothing.
    ''' </summary>
    Public Sub New(ByVal firstName As String, ByVal lastname As String, ByVal desc As String, ByVal usrName As String, ByVal usrPass As String)
        _firstName = firstName
        _lastName = lastname
        _description = desc
        _userName = usrName
        _passWord = usrPass
    End Sub

    ''' <summary>
    ''' Leaves every field Nothing; FindMembersInOU then sets the properties one by one.
    ''' </summary>
    Public Sub New()
        'nothing
    End Sub

#End Region
End Class
