' Stands in for System.DirectoryServices.DirectoryEntry with its Children and Properties, the
' ADSI object behind NativeObject, and DirectoryServicesCOMException; the objects live in the
' directory file (see DirectoryStore.vb).
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace System.DirectoryServices

    <Flags>
    Public Enum AuthenticationTypes
        None = 0
        Secure = 1
    End Enum

    Public Class DirectoryServicesCOMException
        Inherits COMException

        ''' <summary>
        ''' This message-and-code constructor exists only in the stub; the library's public
        ''' constructors take a message and an inner exception, and its class adds ExtendedError and
        ''' ExtendedErrorMessage.
        ''' </summary>
        Public Sub New(message As String, Optional errorCode As Integer = &H80004005)
            MyBase.New(message, errorCode)
        End Sub
    End Class

    Public Class DirectoryEntry
        Implements IDisposable

        Private ReadOnly _path As String
        Private _dn, _class As String, _isNew As Boolean
        Private _cache As Dictionary(Of String, List(Of Object))
        Friend ReadOnly Changed As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(path As String)
            _path = path
        End Sub

        ''' <summary>The stand-in does not check credentials.</summary>
        Public Sub New(path As String, username As String, password As String)
            Me.New(path)
        End Sub

        Public Property AuthenticationType As AuthenticationTypes = AuthenticationTypes.Secure

        Friend ReadOnly Property Dn As String
            Get
                If _dn Is Nothing Then _dn = ResolvePath(_path)
                Return _dn
            End Get
        End Property

        ''' <summary>Binds: the stored object, or DirectoryServicesCOMException when there is none.</summary>
        Friend Function Obj() As DirObj
            Dim o = Find(Dn)
            If o Is Nothing Then Throw NoSuchObject()
            Return o
        End Function

        ''' <summary>An entry that the first CommitChanges creates, on the server of its parent.</summary>
        Friend Shared Function NewChild(server As String, dn As String, schemaClassName As String) As DirectoryEntry
            Return New DirectoryEntry("LDAP://" & server & dn) With {._dn = dn, ._class = schemaClassName, ._isNew = True}
        End Function

        ''' <summary>The server part of the path, with its slash: "example.local/", or "".</summary>
        Friend ReadOnly Property Server As String
            Get
                Return ServerOf(_path)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return "LDAP://" & Server & Dn
            End Get
        End Property

        ''' <summary>The RDN, e.g. "OU=Sales".</summary>
        Public ReadOnly Property Name As String
            Get
                Return RdnOf(Dn)
            End Get
        End Property

        Public ReadOnly Property SchemaClassName As String
            Get
                Return If(_isNew, _class, Obj().Values("objectClass").LastOrDefault())
            End Get
        End Property

        Public ReadOnly Property Guid As System.Guid
            Get
                Dim g = If(_isNew, Nothing, Obj().Values("objectGUID").FirstOrDefault())
                Return If(g Is Nothing, System.Guid.Empty, New System.Guid(g))
            End Get
        End Property

        Public ReadOnly Property NativeObject As Object
            Get
                If Not _isNew Then Obj()
                ' Unlike the library, which returns the ADSI COM object with the full IADs and
                ' IADsUser members, this stub returns an AdsObject that has only accountExpires
                ' and AccountExpirationDate.
                Return New AdsObject(Me)
            End Get
        End Property

        Public ReadOnly Property Children As DirectoryEntries
            Get
                Return New DirectoryEntries(Me)
            End Get
        End Property

        Public ReadOnly Property Properties As PropertyCollection
            Get
                Return New PropertyCollection(Me)
            End Get
        End Property

        ''' <summary>The property cache: read from the object at first use, changed through Properties,
        ''' written by CommitChanges.</summary>
        Friend Function Cache() As Dictionary(Of String, List(Of Object))
            If _cache Is Nothing Then
                Dim c As New Dictionary(Of String, List(Of Object))(StringComparer.OrdinalIgnoreCase)
                If Not _isNew Then
                    Dim o = Obj()
                    For Each k In o.A.Keys.Concat({"memberOf"})
                        Dim v = o.Values(k)
                        If v.Count > 0 Then c(k) = v.Cast(Of Object).ToList()
                    Next
                End If
                _cache = c
            End If
            Return _cache
        End Function

        ''' <summary>Writes the changed properties; a new entry is created first.</summary>
        Public Sub CommitChanges()
            Dim o As DirObj
            If _isNew Then
                If Find(Dn) IsNot Nothing Then Throw AlreadyExists()
                If Find(ParentDn(Dn)) Is Nothing Then Throw NoSuchObject()
                Dim rdn = RdnOf(Dn), i = rdn.IndexOf("="c), user = Eq(_class, "user")
                o = New DirObj(Dn)
                o.A("objectClass") = If(user, {"top", "person", "organizationalPerson", "user"}, {"top", _class}).ToList()
                o.A("objectCategory") = New List(Of String) From {If(user, "person", _class)}
                o.A(rdn.Remove(i).Trim().ToLowerInvariant()) = New List(Of String) From {rdn.Substring(i + 1)}
                o.A("name") = New List(Of String) From {rdn.Substring(i + 1)}
                o.A("distinguishedName") = New List(Of String) From {Dn}
                o.A("objectGUID") = New List(Of String) From {System.Guid.NewGuid().ToString()}
                If user Then o.A("userAccountControl") = New List(Of String) From {"514"}
            Else
                o = Obj()
            End If
            ' Every change is checked before any is made; an empty string counts as no value.
            Dim updates As New Dictionary(Of String, List(Of String))
            For Each n In Changed.Where(Function(x) Not Eq(x, "memberOf"))
                Dim l = (From v In Cache()(n) Let s = LdapString(v) Where s <> "" Select s).ToList()
                If l.Distinct(StringComparer.OrdinalIgnoreCase).Count() < l.Count Then Throw AlreadyExists()
                If Eq(n, "sAMAccountName") AndAlso l.Count > 0 AndAlso
                    Objects().Any(Function(x) x IsNot o AndAlso x.Values(n).Any(Function(s) Eq(s, l(0)))) Then Throw AlreadyExists()
                updates(n) = l
            Next
            For Each kv In updates
                If kv.Value.Count = 0 Then o.A.Remove(kv.Key) Else o.A(kv.Key) = kv.Value
            Next
            If _isNew Then Objects().Add(o)
            _isNew = False
            Save()
            _cache = Nothing
            Changed.Clear()
        End Sub

        Private Shared Function LdapString(v As Object) As String
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Calls an ADSI method; only SetPassword exists here. It is written at once, as the
        ''' directory does; its failures come wrapped in TargetInvocationException.</summary>
        Public Function Invoke(methodName As String, ParamArray args() As Object) As Object
            Dim o = Obj()
            If args.Length = 1 AndAlso TypeOf args(0) Is Array Then args = CType(args(0), IEnumerable).Cast(Of Object).ToArray()
            If Not Eq(methodName, "SetPassword") OrElse args.Length <> 1 Then
                Throw New TargetInvocationException(Fail("Unknown name.", &H80020006))
            End If
            Dim pwd = If(CStr(args(0)), "")
            Dim domain = Domains().FirstOrDefault(Function(d) IsUnder(o.Dn, d.Dn))
            Dim minLength = If(domain Is Nothing, 0, CInt(If(domain.Values("minPwdLength").FirstOrDefault(), "0")))
            If pwd.Length < minLength Then
                Throw New TargetInvocationException(Fail("The password does not meet the password policy requirements. " &
                    "Check the minimum password length, password complexity and password history requirements.", &H800708C5))
            End If
            o.A("userPassword") = New List(Of String) From {pwd}
            o.A("pwdLastSet") = New List(Of String) From {Date.UtcNow.ToFileTimeUtc().ToString()}
            Save()
            If _cache IsNot Nothing Then
                For Each n In {"userPassword", "pwdLastSet"}
                    If Not Changed.Contains(n) Then _cache(n) = o.A(n).Cast(Of Object).ToList()
                Next
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Close and Dispose do nothing in this stub, whereas the library's versions release the
        ''' bound ADSI object.
        ''' </summary>
        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The direct children of an entry.</summary>
    Public Class DirectoryEntries
        Implements IEnumerable

        Private ReadOnly _parent As DirectoryEntry

        Friend Sub New(parent As DirectoryEntry)
            _parent = parent
        End Sub

        Public Function Add(name As String, schemaClassName As String) As DirectoryEntry
            Return DirectoryEntry.NewChild(_parent.Server, name & "," & _parent.Dn, schemaClassName)
        End Function

        ''' <summary>Deletes a child that has no children of its own.</summary>
        Public Sub Remove(entry As DirectoryEntry)
            Dim o = entry.Obj()
            If Objects().Any(Function(x) Eq(ParentDn(x.Dn), o.Dn)) Then
                Throw Fail("The directory service can perform the requested operation only on a leaf object.", &H8007208C)
            End If
            Objects().Remove(o)
            Save()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim dn = _parent.Obj().Dn
            Return (From o In Objects() Where Eq(ParentDn(o.Dn), dn) Select New DirectoryEntry("LDAP://" & o.Dn)).ToList().GetEnumerator()
        End Function
    End Class

    Public Class PropertyCollection
        Private ReadOnly _entry As DirectoryEntry

        Friend Sub New(entry As DirectoryEntry)
            _entry = entry
            entry.Cache()
        End Sub

        Default Public ReadOnly Property Item(propertyName As String) As PropertyValueCollection
            Get
                Return New PropertyValueCollection(_entry, propertyName)
            End Get
        End Property

        ''' <summary>The names of the attributes that have values.</summary>
        Public ReadOnly Property PropertyNames As ICollection
            Get
                Return (From kv In _entry.Cache() Where kv.Value.Count > 0 Select kv.Key).ToArray()
            End Get
        End Property
    End Class

    Public Class PropertyValueCollection
        Implements IEnumerable

        Private ReadOnly _entry As DirectoryEntry, _name As String

        Friend Sub New(entry As DirectoryEntry, name As String)
            _entry = entry
            _name = name
        End Sub

        Private Function Values() As List(Of Object)
            Dim c = _entry.Cache(), l As List(Of Object) = Nothing
            If Not c.TryGetValue(_name, l) Then
                l = New List(Of Object)
                c(_name) = l
            End If
            Return l
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Values().Count
            End Get
        End Property

        ''' <summary>Nothing, the one value, or an Object() of the values; setting it replaces them
        ''' (Nothing clears).</summary>
        Public Property Value As Object
            Get
                Dim l = Values()
                Return If(l.Count = 0, Nothing, If(l.Count = 1, l(0), l.ToArray()))
            End Get
            Set(value As Object)
                Values().Clear()
                _entry.Changed.Add(_name)
                If TypeOf value Is Array AndAlso Not TypeOf value Is Byte() Then
                    For Each v In CType(value, IEnumerable)
                        Add(v)
                    Next
                ElseIf value IsNot Nothing Then
                    Add(value)
                End If
            End Set
        End Property

        ''' <summary>Adds a value; an enum is stored as its number.</summary>
        Public Function Add(value As Object) As Integer
            Dim l = Values()
            l.Add(If(TypeOf value Is [Enum], Convert.ToInt64(value), value))
            _entry.Changed.Add(_name)
            Return l.Count - 1
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Values().ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>Stands in for the ADSI user object (IADsUser) that NativeObject gives; what is set
    ''' here goes to the entry's accountExpires and is saved by the next CommitChanges.</summary>
    Public Class AdsObject
        Private ReadOnly _entry As DirectoryEntry

        Friend Sub New(entry As DirectoryEntry)
            _entry = entry
        End Sub

        ''' <summary>A FILETIME; 0 means never.</summary>
        Public Property accountExpires As Object
            Get
                Return _entry.Properties("accountExpires").Value
            End Get
            Set(value As Object)
                _entry.Properties("accountExpires").Value = CLng(value)
            End Set
        End Property

        ''' <summary>Reads 1/1/1970 when the account never expires, as ADSI does.</summary>
        Public Property AccountExpirationDate As Date
            Get
                Dim ft = CLng(If(accountExpires, 0))
                Return If(ft <= 0 OrElse ft = Long.MaxValue, New Date(1970, 1, 1), Date.FromFileTimeUtc(ft))
            End Get
            Set(value As Date)
                accountExpires = value.ToFileTimeUtc()
            End Set
        End Property
    End Class

End Namespace
