''' <summary>
''' One directory object as EnumerateOU lists it and dlgShowAD hands it back: its path without the
''' LDAP:// prefix, its name and its schema class.
''' </summary>
Public Class ADLookup
#Region "Private Class Variables"
    Private _path As String
    Private _name As String
    Private _type As String
#End Region

#Region "Public Class Properties"
    Public Property Path() As String
        Get
            Return _path
        End Get
        Set(ByVal value As String)
            _path = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property
#End Region

#Region "Public Class Constructors"
    Public Sub New()
        'nothing
    End Sub

    Public Sub New(ByVal path As String, ByVal name As String, ByVal type As String)
        _path = path
        _name = name
        _type = type
    End Sub
#End Region
End Class
