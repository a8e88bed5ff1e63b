' A dialog that shows a directory tree and hands the node the user picks back to the caller as an
' ADLookup through SelectedAD. On load, BuildADTree fills the tree view using group and OU filters
' taken from the properties or, while those are still "*", from the application settings.
' Selecting a node asks ADManager for that node's children and adds one level below it. OK stores
' the current selection before closing, so SelectedAD keeps answering after the form is gone.
Imports System.DirectoryServices
Public Class dlgShowAD

    Private connPrefix As String = "LDAP://"
    Private userName As String
    Private password As String
    ''' <summary>
    ''' Set only by OK_Button_Click; while Nothing, SelectedAD reads the live tree selection
    ''' instead.
    ''' </summary>
    Private _selectedAD As ADLookup
    Private _schemaClassFilter As String
    ''' <summary>
    ''' "*" counts as not set by the caller, so dlgShowAD_Load may replace it with the "groupFilter"
    ''' application setting.
    ''' </summary>
    Private _groupFilter As String = "*"
    Private _ouFilter As String = "*"


    ''' <summary>
    ''' Passed only to ADManager.EnumerateOU when children are loaded; it has no default and is not
    ''' given to BuildADTree.
    ''' </summary>
    Public Property SchemaClassFilter() As String
        Get
            Return _schemaClassFilter
        End Get
        Set(ByVal value As String)
            _schemaClassFilter = value
        End Set
    End Property

    Public Property GroupFilter() As String
        Get
            Return _groupFilter
        End Get
        Set(ByVal value As String)
            _groupFilter = value
        End Set
    End Property

    Public Property OuFilter() As String
        Get
            Return _ouFilter
        End Get
        Set(ByVal value As String)
            _ouFilter = value
        End Set
    End Property

    Public ReadOnly Property SelectedAD() As ADLookup
        Get
            ' Once OK has kept the selection, that is the answer: closing may clear the tree's
            ' selected node.
            If _selectedAD IsNot Nothing Then
                Return _selectedAD
            End If
            ' No selection and a top-level node (no Parent) give the same result: an empty path
            ' and type, with the localized "NoADSpaceSelected" text as the name, so callers can
            ' test for an empty path.
            If (tvAD.SelectedNode Is Nothing OrElse tvAD.SelectedNode.Parent Is Nothing) Then
                Dim rm As New Resources.ResourceManager("ADUserImport.MsgStrings", GetType(dlgShowAD).Assembly)
                Dim msgText As String = rm.GetString("NoADSpaceSelected")
                Return New ADLookup("", msgText, "")

            Else
                ' The node's Name holds the directory path and its Tag holds the object class, as
                ' PopulateChildren sets them.
                Return New ADLookup(tvAD.SelectedNode.Name, _
                                    tvAD.SelectedNode.Text, CStr(tvAD.SelectedNode.Tag))
            End If
        End Get
    End Property
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        _selectedAD = Me.SelectedAD
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ReadAD()
        Dim mgr As New ADManager()
        ' Each returned string is both the text and the key of a root node; an empty list makes
        ' Nodes(0) below throw.
        Dim nodeList As List(Of String) = mgr.ReadAD()
        Dim rootNode As TreeNode
        tvAD.Nodes.Clear()
        For Each node As String In nodeList
            rootNode = New TreeNode
            rootNode.Text = node
            rootNode.Name = node
            tvAD.Nodes.Add(rootNode)
        Next

        PopulateChildren(tvAD.Nodes(0))

    End Sub
  
    ''' <summary>
    ''' Queries again on every call, but ContainsKey on the path skips children already present, so
    ''' a node selected twice gets only new entries. Images: 0 domain, 3 group, 4 user, 5 computer,
    ''' 1 for containers, OUs and anything else.
    ''' </summary>
    Private Sub PopulateChildren(ByVal parent As TreeNode)
        Dim mgr As New ADManager
        For Each adObj As ADLookup In mgr.EnumerateOU(parent.Name, _schemaClassFilter, _groupFilter, _ouFilter)
            If Not parent.Nodes.ContainsKey(adObj.Path) Then
                Dim newChildNode As New TreeNode
                newChildNode.Name = adObj.Path
                newChildNode.Text = adObj.Name
                newChildNode.Tag = adObj.Type
                Select Case adObj.Type
                    Case "domainDNS"
                        newChildNode.SelectedImageIndex = 0
                        newChildNode.ImageIndex = 0
                    Case "builtinDomain"
                        newChildNode.SelectedImageIndex = 1
                        newChildNode.ImageIndex = 1
                    Case "container"
                        newChildNode.SelectedImageIndex = 1
                        newChildNode.ImageIndex = 1
                    Case "organizationalUnit"
                        newChildNode.SelectedImageIndex = 1
                        newChildNode.ImageIndex = 1
                    Case "group"
                        newChildNode.SelectedImageIndex = 3
                        newChildNode.ImageIndex = 3
                    Case "computer"
                        newChildNode.SelectedImageIndex = 5
                        newChildNode.ImageIndex = 5
                    Case "user"
                        newChildNode.SelectedImageIndex = 4
                        newChildNode.ImageIndex = 4
                    Case Else
                        newChildNode.SelectedImageIndex = 1
                        newChildNode.ImageIndex = 1
                End Select
                parent.Nodes.Add(newChildNode)
            End If

        Next
    End Sub


    Private Sub dlgShowAD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim adcTree As New BuildADTree(tvAD, ImageList1)
        Dim defaultGroupFilter As String = System.Configuration.ConfigurationManager.AppSettings.Item("groupFilter")
        Dim defaultOUFilter As String = System.Configuration.ConfigurationManager.AppSettings.Item("ouFilter")

        ' Both checks are needed: an empty setting changes nothing, and a caller-set filter such
        ' as "Sales*" is kept, while "*" with a setting of "App*" becomes "App*".
        If (defaultGroupFilter <> "") Then
            If (defaultGroupFilter <> _groupFilter AndAlso _groupFilter = "*") Then
                _groupFilter = defaultGroupFilter
            End If
        End If
        If (defaultOUFilter <> "") Then
            If (defaultOUFilter <> _ouFilter AndAlso _ouFilter = "*") Then
                _ouFilter = defaultOUFilter
            End If
        End If
        adcTree.GroupFilter = _groupFilter
        adcTree.OuFilter = _ouFilter
        ' A failed query shows its message, and the dialog stays open with whatever the tree
        ' holds.
        Try
            adcTree.Query()
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub tvAD_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvAD.AfterSelect

        ' Children load lazily, one level at a time, as each node is selected.
        PopulateChildren(e.Node)


    End Sub


    Private Sub tvAD_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvAD.BeforeCollapse
        ' Root nodes keep their own image; below them an expanded node shows image 2 when selected
        ' and a collapsed one image 1. Only the selected image is switched.
        If (e.Node.Level > 0) Then
            e.Node.SelectedImageIndex = 1
        End If
    End Sub

    Private Sub tvAD_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvAD.BeforeExpand
        If (e.Node.Level > 0) Then
            e.Node.SelectedImageIndex = 2
        End If
    End Sub
End Class
