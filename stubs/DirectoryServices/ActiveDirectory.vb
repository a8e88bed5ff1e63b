' Stands in for System.DirectoryServices.ActiveDirectory (Forest, Domain): the forest holds the
' domains of the directory file (see DirectoryStore.vb); with no file GetCurrentForest throws.
Namespace System.DirectoryServices.ActiveDirectory

    Public Class Forest
        Private Sub New(domains As DomainCollection)
            Me.Domains = domains
        End Sub

        Public ReadOnly Property Domains As DomainCollection

        Public Shared Function GetCurrentForest() As Forest
            Return New Forest(New DomainCollection(From d In DirectoryStore.Domains() Select DnsName(d.Dn)))
        End Function
    End Class

    Public Class DomainCollection
        Inherits ReadOnlyCollectionBase

        Friend Sub New(names As IEnumerable(Of String))
            For Each n In names
                InnerList.Add(New Domain(n))
            Next
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Domain
            Get
                Return CType(InnerList(index), Domain)
            End Get
        End Property
    End Class

    Public Class Domain
        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        ''' <summary>The DNS name, e.g. "example.local".</summary>
        Public ReadOnly Property Name As String
    End Class

End Namespace
