' Fills a TreeView with the Active Directory groups and organizational units whose names match
' comma-separated filters. The constructor builds a root node, named from the first entry
' ADManager.ReadAD returns or else from the default directory entry, with Groups and Ou children
' that last for the object's lifetime. Each Query call empties those two children, then runs one
' DirectorySearcher whose OR filter comes from GetFilterString, and sends every result through
' AddObjectToTree, which sorts it by schema class. Settings are read from the fields at search
' time, so changes take effect on the next Query.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.DirectoryServices
Imports System.Windows.Forms
Imports System.Collections.Generic

Public Class BuildADTree
    Private _rootNode As TreeNode
    Private _groupNode As TreeNode
    Private _ouNode As TreeNode
    Private _objectView As TreeView
    ''' <summary>
    ''' Page size for the search; zero or less turns paging off, because the searcher's PageSize is
    ''' then left unset.
    ''' </summary>
    Private _objsPerPage As Integer = 100
    Private _pageTimeLimit As Integer
    Private _objsToFetch As Integer
    Private _totalTimeLimit As Integer
    Private _searchOption As SearchScope
    Private _cacheResults As Boolean
    Private _referralChasing As Boolean
    Private _sortResult As Boolean
    ''' <summary>
    ''' The default "*" matches any name; several names can be given separated by commas, and each
    ''' becomes its own name clause.
    ''' </summary>
    Private _groupFilter As String = "*"
    Private _ouFilter As String = "*"

    ''' <summary>
    ''' Order matters: GetDomainRoot must assign _rootNode before the two category nodes can be
    ''' attached under it.
    ''' </summary>
    Sub New(ByVal objTree As TreeView, ByVal imgList As ImageList)
        _objectView = objTree
        GetDomainRoot()
        _groupNode = New TreeNode("Groups", 3, 3)
        _ouNode = New TreeNode("Ou", 1, 1)
        _rootNode.Nodes.Add(_groupNode)
        _rootNode.Nodes.Add(_ouNode)
    End Sub

    Sub Query()
        ' Only the category children are cleared, so the root and the two headers survive repeated
        ' queries; the headers go back to their unnumbered labels until results arrive.
        _groupNode.Nodes.Clear()
        _ouNode.Nodes.Clear()
        _groupNode.Text = "Groups"
        _ouNode.Text = "Ou"
        _objectView.Update()
        _objectView.ExpandAll()
        QueryObjectsByNETClasses()
    End Sub

#Region "Property Methods"

    Public Property ObjectaView() As TreeView
        Get
            Return _objectView
        End Get
        Set(ByVal Value As TreeView)
            _objectView = Value
        End Set
    End Property

    Public Property ObjectsPerPage() As Integer
        Get
            Return _objsPerPage
        End Get
        Set(ByVal Value As Integer)
            _objsPerPage = Value
        End Set
    End Property

    Public Property PageTimeLimit() As Integer
        Get
            Return _pageTimeLimit
        End Get
        Set(ByVal Value As Integer)
            _pageTimeLimit = Value
        End Set
    End Property

    Public Property ObjectsToFetch() As Integer
        Get
            Return _objsToFetch
        End Get
        Set(ByVal Value As Integer)
            _objsToFetch = Value
        End Set
    End Property

    Public Property TotalTimeLimit() As Integer
        Get
            Return _totalTimeLimit
        End Get
        Set(ByVal Value As Integer)
            _totalTimeLimit = Value
        End Set
    End Property

    Public Property SearchOption() As SearchScope
        Get
            Return _searchOption
        End Get
        Set(ByVal Value As SearchScope)
            _searchOption = Value
        End Set
    End Property

    Public Property CacheResults() As Boolean
        Get
            Return _cacheResults
        End Get
        Set(ByVal Value As Boolean)
            _cacheResults = Value
        End Set
    End Property

    Public Property ReferralChasing() As Boolean
        Get
            Return _referralChasing
        End Get
        Set(ByVal Value As Boolean)
            _referralChasing = Value
        End Set
    End Property

    Public Property SortResult() As Boolean
        Get
            Return _sortResult
        End Get
        Set(ByVal Value As Boolean)
            _sortResult = Value
        End Set
    End Property

    Public Property GroupFilter() As String
        Get
            Return _groupFilter
        End Get
        Set(ByVal Value As String)
            _groupFilter = Value
        End Set
    End Property

    Public Property OuFilter() As String
        Get
            Return _ouFilter
        End Get
        Set(ByVal Value As String)
            _ouFilter = Value
        End Set
    End Property
#End Region


    Private Sub GetDomainRoot()
        Dim aDMgr As New ADManager
        Dim fldr As List(Of String) = aDMgr.ReadAD()
        ' The first name from ADManager wins; an empty list falls back to the default
        ' DirectoryEntry.
        If fldr.Count > 0 Then
            _rootNode = New TreeNode(fldr(0), 0, 0)
            _objectView.Nodes.Add(_rootNode)
        Else
            GetRootNode()
        End If
    End Sub

    Private Sub GetRootNode()
        Dim objRoot As New DirectoryEntry
        Using objRoot
            ' Substring(3) drops a three-character prefix such as "DC=", so "DC=corp" is shown as
            ' "corp".
            _rootNode = New TreeNode(objRoot.Name.Substring(3), 0, 0)
            _objectView.Nodes.Add(_rootNode)
        End Using
    End Sub

    Private Function FormFilter(ByVal objCat As String, ByVal filter As String)
        Dim sFilter As String = String.Format("(&(objectCategory={0})(name={1}))", objCat, filter)
        Return sFilter
    End Function

    Private Function GetFilterString() As String
        Dim strFilter As String = String.Empty
        Dim splitw() As String = Nothing
        If _groupFilter <> "" Then
            splitw = _groupFilter.Split(",")

            If splitw.Length > 1 Then
                For Each sFld As String In splitw
                    strFilter += FormFilter("group", sFld)
                Next
            Else
                strFilter += FormFilter("group", _groupFilter)
            End If

        End If

        ' These clauses are appended after the group clauses so that both categories sit under the
        ' single OR built at the end; an empty OuFilter contributes nothing.
        If _ouFilter <> "" Then
            splitw = _ouFilter.Split(",")
            If splitw.Length > 1 Then
                For Each sFld As String In splitw
                    strFilter += FormFilter("organizationalUnit", sFld)
                Next
            Else
                strFilter += FormFilter("organizationalUnit", _ouFilter)
            End If
        End If

        ' With GroupFilter "a,b" and OuFilter "*", this returns
        ' (|(&(objectCategory=group)(name=a))(&(objectCategory=group)(name=b))(&(objectCategory=organizationalUnit)(name=*))),
        ' so an object matching any one clause is found.
        Return "(|" & strFilter & ")"
    End Function


    Private Sub AddObjectToTree(ByVal de As DirectoryEntry)
        Dim tNode As New TreeNode
        ' Class names are compared case-insensitively; results of any other class add nothing to
        ' the tree.
        If String.Compare(de.SchemaClassName, "group", True) = 0 Then
            ' Remove(0, 3) strips the three-character "CN=" style prefix, so "CN=Staff" is shown
            ' as "Staff".
            tNode = New TreeNode(de.Name.Remove(0, 3), 3, 3)
            tNode.Name = de.Path.Remove(0, 7)
            tNode.Tag = de.SchemaClassName
            _groupNode.Nodes.Add(tNode)
            ' The header count is recomputed after every add and counts direct children only.
            _groupNode.Text = String.Format("Groups ({0})", _groupNode.GetNodeCount(False))
        ElseIf String.Compare(de.SchemaClassName, "organizationalUnit", True) = 0 Then
            tNode = New TreeNode(de.Name.Remove(0, 3), 1, 1)
            tNode.Name = de.Path.Remove(0, 7)
            tNode.Tag = de.SchemaClassName
            _ouNode.Nodes.Add(tNode)
            ' Once results arrive the header reads "OU's (n)", unlike the "Ou" label that Query
            ' resets it to.
            _ouNode.Text = String.Format("OU's ({0})", _ouNode.GetNodeCount(False))
        End If
        ObjectaView.Update()

    End Sub


#Region "Querying Objects Using NET Classes"


    Private Sub QueryObjectsByNETClasses()

        Using searcher As New DirectorySearcher
            searcher.SearchRoot = New DirectoryEntry("")
            searcher.Filter = GetFilterString()
            searcher.PropertyNamesOnly = True
            searcher.PropertiesToLoad.Add("name")
            If (_objsPerPage > 0) Then
                searcher.PageSize = _objsPerPage
            End If
            If (PageTimeLimit > 0) Then
                ' Seconds become TimeSpan ticks of 100 ns each: a PageTimeLimit of 30 gives
                ' 300,000,000 ticks, which is 30 seconds; TotalTimeLimit below is converted the
                ' same way.
                searcher.ServerPageTimeLimit = New TimeSpan((PageTimeLimit * 10000000L))
            End If
            If (ObjectsToFetch > 0) Then
                searcher.SizeLimit = ObjectsToFetch
            Else
                ' Zero leaves the searcher without a client-side cap, so the server's own limit
                ' governs.
                searcher.SizeLimit = 0
            End If
            If (TotalTimeLimit > 0) Then
                searcher.ServerTimeLimit = New TimeSpan((TotalTimeLimit * 10000000L))
            End If
            ' Scope and referral chasing are fixed here; the SearchOption and ReferralChasing
            ' properties are not read.
            searcher.SearchScope = DirectoryServices.SearchScope.Subtree
            searcher.CacheResults = CacheResults
            searcher.ReferralChasing = DirectoryServices.ReferralChasingOption.None
            If (SortResult) Then
                searcher.Sort = New SortOption("name", DirectoryServices.SortDirection.Ascending)
            End If
            Using results As SearchResultCollection = searcher.FindAll()
                Try
                    For Each sr As SearchResult In results
                        ' Each entry is disposed right after its node is built, since the node
                        ' holds only strings taken from it.
                        Using de As DirectoryEntry = sr.GetDirectoryEntry()
                            AddObjectToTree(de)
                        End Using
                    Next
                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        End Using
    End Sub

#End Region
End Class
