' Stands in for System.DirectoryServices.DirectorySearcher and its results: it evaluates LDAP
' filters over the objects of the directory file (see DirectoryStore.vb).
Imports System.Collections.Specialized
Imports System.Text
Imports System.Text.RegularExpressions

Namespace System.DirectoryServices

    Public Enum SearchScope
        Base = 0
        OneLevel = 1
        Subtree = 2
    End Enum

    ''' <summary>
    ''' Subordinate (32) and External (64) are missing from this stub; the library's enum has them
    ''' between None and All.
    ''' </summary>
    Public Enum ReferralChasingOption
        None = 0
        All = 96
    End Enum

    Public Enum SortDirection
        Ascending = 0
        Descending = 1
    End Enum

    Public Class SortOption
        Public Sub New()
        End Sub

        Public Sub New(propertyName As String, direction As SortDirection)
            Me.PropertyName = propertyName
            Me.Direction = direction
        End Sub

        Public Property PropertyName As String
        Public Property Direction As SortDirection
    End Class

    Public Class DirectorySearcher
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(searchRoot As DirectoryEntry)
            Me.SearchRoot = searchRoot
        End Sub

        ''' <summary>Nothing means the domain root.</summary>
        Public Property SearchRoot As DirectoryEntry
        Public Property Filter As String = "(objectClass=*)"
        Public Property SearchScope As SearchScope = DirectoryServices.SearchScope.Subtree
        ''' <summary>0 means no limit.</summary>
        Public Property SizeLimit As Integer
        Public Property Sort As New SortOption()
        ' Stored only: every result holds all attributes, and nothing pages or times out here.
        Public ReadOnly Property PropertiesToLoad As New StringCollection()
        Public Property PropertyNamesOnly As Boolean
        Public Property PageSize As Integer
        Public Property ServerPageTimeLimit As TimeSpan
        Public Property ServerTimeLimit As TimeSpan
        Public Property CacheResults As Boolean = True
        Public Property ReferralChasing As ReferralChasingOption

        Public Function FindAll() As SearchResultCollection
            Dim root = If(SearchRoot, New DirectoryEntry()).Obj().Dn
            Dim found = Objects().Where(Function(o) InScope(o.Dn, root) AndAlso Matches(o))
            If Sort IsNot Nothing AndAlso Sort.PropertyName IsNot Nothing Then
                Dim key = Function(o As DirObj) If(o.Values(Sort.PropertyName).FirstOrDefault(), "")
                found = If(Sort.Direction = SortDirection.Descending,
                    found.OrderByDescending(key, StringComparer.OrdinalIgnoreCase), found.OrderBy(key, StringComparer.OrdinalIgnoreCase))
            End If
            If SizeLimit > 0 Then found = found.Take(SizeLimit)
            Return New SearchResultCollection(found.Select(Function(o) New SearchResult(o.Dn)).ToList())
        End Function

        ''' <summary>The first result, or Nothing.</summary>
        Public Function FindOne() As SearchResult
            Dim results = FindAll()
            Return If(results.Count = 0, Nothing, results(0))
        End Function

        Private Function InScope(dn As String, root As String) As Boolean
            Select Case SearchScope
                Case SearchScope.Base : Return Eq(dn, root)
                Case SearchScope.OneLevel : Return Eq(ParentDn(dn), root)
                Case Else : Return IsUnder(dn, root)
            End Select
        End Function

        Private Function Matches(o As DirObj) As Boolean
            Dim f = If(String.IsNullOrWhiteSpace(Filter), "(objectClass=*)", Filter.Trim())
            If Not f.StartsWith("(") Then f = "(" & f & ")"
            Try
                Dim i = 0
                Return Eval(f, i, o)
            Catch ex As Exception
                Throw New ArgumentException("The (" & Filter & ") search filter is invalid.", ex)
            End Try
        End Function

        ''' <summary>Evaluates the filter item "(...)" that starts at f(i) and moves i past it:
        ''' &amp;, |, ! and attr=value, where * is a wildcard and \xx an escaped byte; case is ignored.</summary>
        Private Shared Function Eval(f As String, ByRef i As Integer, o As DirObj) As Boolean
            Dim op = f(i + 1), r As Boolean
            i += 2
            If op = "&"c OrElse op = "|"c Then
                r = (op = "&"c)
                Do While f(i) = "("c
                    If op = "&"c Then r = Eval(f, i, o) And r Else r = Eval(f, i, o) Or r
                Loop
            ElseIf op = "!"c Then
                r = Not Eval(f, i, o)
            Else
                ' Only equality with * wildcards is matched, as text and ignoring case. For
                ' (a>=5), (a<=5), (a~=x) or an extensible match, the character before = stays in
                ' the attribute name. LDAP would instead compare order, match approximately or
                ' apply the matching rule.
                i -= 1
                Dim e = f.IndexOf(")"c, i), item = f.Substring(i, e - i), p = item.IndexOf("="c)
                Dim pattern = "^" & String.Join(".*", item.Substring(p + 1).Split("*"c).Select(Function(s) Regex.Escape(Unescape(s)))) & "$"
                r = o.Values(item.Remove(p)).Any(Function(v) Regex.IsMatch(v, pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline))
                i = e
            End If
            If f(i) <> ")"c Then Throw New FormatException()
            i += 1
            Return r
        End Function

        ''' <summary>"\2a" gives "*"; runs of escaped bytes are read as UTF-8.</summary>
        Private Shared Function Unescape(s As String) As String
            Return Regex.Replace(s, "(\\[0-9A-Fa-f]{2})+", Function(m) Encoding.UTF8.GetString(
                m.Value.Split({"\"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(h) Convert.ToByte(h, 16)).ToArray()))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' This result has only Path and GetDirectoryEntry; the library's SearchResult also has a
    ''' Properties collection with the loaded attributes.
    ''' </summary>
    Public Class SearchResult
        Friend Sub New(dn As String)
            Path = "LDAP://" & dn
        End Sub

        Public ReadOnly Property Path As String

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry(Path)
        End Function
    End Class

    Public Class SearchResultCollection
        Inherits ReadOnlyCollectionBase
        Implements IDisposable

        Friend Sub New(results As ICollection)
            InnerList.AddRange(results)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As SearchResult
            Get
                Return CType(InnerList(index), SearchResult)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
