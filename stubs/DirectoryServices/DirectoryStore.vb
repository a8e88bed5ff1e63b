' Stands in for the Active Directory domain controller behind System.DirectoryServices: the
' directory is an LDIF file, directory.ldif beside the program or the file that the environment
' variable ADUSERIMPORT_DIRECTORY names. It is read on first use (again when the file named or
' the file itself changes) and written back by every change.
Imports System.IO
Imports System.Text

Namespace System.DirectoryServices

    ''' <summary>One directory object: its DN and its attributes (names ignore case).</summary>
    Friend Class DirObj
        Friend ReadOnly Dn As String
        Friend ReadOnly A As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(dn As String)
            Me.Dn = dn
        End Sub

        ''' <summary>Values of an attribute; "dn" is the DN, and memberOf is worked out from the groups'
        ''' member values, as the directory does.</summary>
        Friend Function Values(name As String) As List(Of String)
            If Eq(name, "dn") Then Return New List(Of String) From {Dn}
            If Eq(name, "memberOf") Then
                Return (From g In Objects() Where g.Values("member").Any(Function(m) Eq(m, Dn)) Select g.Dn).ToList()
            End If
            Dim v As List(Of String) = Nothing
            Return If(A.TryGetValue(name, v), v, New List(Of String))
        End Function
    End Class

    Friend Module DirectoryStore
        Private _objects As List(Of DirObj), _path As String, _stamp As String

        Friend Function Eq(a As String, b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Function Fail(message As String, hresult As Integer) As DirectoryServicesCOMException
            Return New DirectoryServicesCOMException(message, hresult)
        End Function

        Friend Function NoSuchObject() As DirectoryServicesCOMException
            Return Fail("There is no such object on the server.", &H80072030)
        End Function

        Friend Function AlreadyExists() As DirectoryServicesCOMException
            Return Fail("The object already exists.", &H80071392)
        End Function

        Private Function Stamp(p As String) As String
            Dim f As New FileInfo(p)
            Return f.LastWriteTimeUtc.Ticks & "/" & f.Length
        End Function

        ''' <summary>The objects of the directory file, parents before children.</summary>
        Friend Function Objects() As List(Of DirObj)
            Dim p = Environment.GetEnvironmentVariable("ADUSERIMPORT_DIRECTORY")
            If String.IsNullOrEmpty(p) Then p = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "directory.ldif")
            If Not File.Exists(p) Then Throw Fail("The server is not operational. (No directory file " & p & ")", &H8007203A)
            If p = _path AndAlso Stamp(p) = _stamp Then Return _objects
            ' LDIF: "attr: value" lines, "attr:: base64" values, blank lines between objects,
            ' lines starting with a space continue the line before.
            Dim lines As New List(Of String), o As DirObj = Nothing
            _objects = New List(Of DirObj)
            For Each l In File.ReadAllLines(p)
                If l.StartsWith(" ") AndAlso lines.Count > 0 Then lines(lines.Count - 1) &= l.Substring(1) Else lines.Add(l)
            Next
            For Each l In lines
                Dim c = l.IndexOf(":"c)
                If l.Trim() = "" Then
                    o = Nothing
                ElseIf c > 0 AndAlso Not l.StartsWith("#") Then
                    Dim name = l.Remove(c), v = l.Substring(c + 1)
                    v = If(v.StartsWith(":"), Encoding.UTF8.GetString(Convert.FromBase64String(v.Substring(1).Trim())), v.TrimStart())
                    If Eq(name, "dn") Then
                        o = New DirObj(v)
                        _objects.Add(o)
                    ElseIf o IsNot Nothing Then
                        If Not o.A.ContainsKey(name) Then o.A(name) = New List(Of String)
                        o.A(name).Add(v)
                    End If
                End If
            Next
            _path = p
            _stamp = Stamp(p)
            Return _objects
        End Function

        ''' <summary>Writes the objects back to the file they were read from.</summary>
        Friend Sub Save()
            Dim sb As New StringBuilder("# Directory of the System.DirectoryServices stand-in (DirectoryServicesStub)." & vbLf)
            For Each o In _objects
                sb.Append(vbLf & Line("dn", o.Dn))
                For Each kv In o.A
                    For Each v In kv.Value
                        sb.Append(Line(kv.Key, v))
                    Next
                Next
            Next
            File.WriteAllText(_path, sb.ToString(), New UTF8Encoding(False))
            _stamp = Stamp(_path)
        End Sub

        Private Function Line(name As String, v As String) As String
            If v.Length > 0 AndAlso (" :<".Contains(v(0)) OrElse v.EndsWith(" ") OrElse v.Any(AddressOf Char.IsControl)) Then
                Return name & ":: " & Convert.ToBase64String(Encoding.UTF8.GetBytes(v)) & vbLf
            End If
            Return name & ": " & v & vbLf
        End Function

        Friend Function Find(dn As String) As DirObj
            Return Objects().FirstOrDefault(Function(o) Eq(o.Dn, dn))
        End Function

        Friend Function Domains() As IEnumerable(Of DirObj)
            Return Objects().Where(Function(o) o.Values("objectClass").Any(Function(c) Eq(c, "domainDNS")))
        End Function

        ''' <summary>"DC=example,DC=local" gives "example.local".</summary>
        Friend Function DnsName(dn As String) As String
            Return String.Join(".", From p In dn.Split(","c) Where p.Trim().StartsWith("DC=", StringComparison.OrdinalIgnoreCase) Select p.Trim().Substring(3))
        End Function

        ''' <summary>The DN that an ADsPath names: "LDAP://" followed by a DN, by a domain's DNS name,
        ''' or by nothing (the first domain), after a server and a slash where there is one; the
        ''' prefix may be left out.</summary>
        Friend Function ResolvePath(adsPath As String) As String
            Dim p = If(adsPath, "").Trim()
            If p.StartsWith("LDAP://", StringComparison.OrdinalIgnoreCase) Then p = p.Substring(7)
            p = p.Substring(ServerOf(p).Length)
            If p.Contains("=") Then Return p
            Dim d = Domains().FirstOrDefault(Function(o) p = "" OrElse Eq(DnsName(o.Dn), p))
            If d Is Nothing Then Throw Fail("The server is not operational.", &H8007203A)
            Return d.Dn
        End Function

        ''' <summary>The server part of an ADsPath with its slash, as "example.local/" in
        ''' "LDAP://example.local/OU=Sales,DC=example,DC=local", or "".</summary>
        Friend Function ServerOf(adsPath As String) As String
            Dim p = If(adsPath, "")
            Dim start = If(p.StartsWith("LDAP://", StringComparison.OrdinalIgnoreCase), 7, 0), slash = p.IndexOf("/"c, start)
            If slash < 0 OrElse p.Substring(start, slash - start).Contains("=") Then Return ""
            Return p.Substring(start, slash + 1 - start)
        End Function

        ''' <summary>Index of the comma that ends the RDN (a comma escaped with \ does not), or -1.</summary>
        Private Function RdnEnd(dn As String) As Integer
            For i = 0 To dn.Length - 1
                If dn(i) = "\"c Then
                    i += 1
                ElseIf dn(i) = ","c Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Friend Function RdnOf(dn As String) As String
            Dim c = RdnEnd(dn)
            Return If(c < 0, dn, dn.Remove(c))
        End Function

        Friend Function ParentDn(dn As String) As String
            Dim c = RdnEnd(dn)
            Return If(c < 0, "", dn.Substring(c + 1).Trim())
        End Function

        ''' <summary>True when dn is root or an object below it.</summary>
        Friend Function IsUnder(dn As String, root As String) As Boolean
            Return Eq(dn, root) OrElse dn.EndsWith("," & root, StringComparison.OrdinalIgnoreCase)
        End Function
    End Module

End Namespace
