' Stand-in for System.DirectoryServices.AccountManagement (directory users and groups), which Mono
' does not have: only the members that modCloudLicenseManagement_Shared uses. There is no
' directory here and nothing goes on the network: a context opens, every look-up finds nothing
' (FindByIdentity gives Nothing) and every list is empty.
Option Strict On

Imports System.Collections
Imports System.Linq

Namespace System.DirectoryServices.AccountManagement

    Public Enum ContextType As Integer
        Machine = 0
        Domain = 1
        ApplicationDirectory = 2
    End Enum

    Public Class PrincipalContext
        Implements IDisposable

        Public ReadOnly Property ContextType As ContextType
        Public ReadOnly Property Name As String

        Public Sub New(contextType As ContextType)
            Me.New(contextType, Nothing)
        End Sub

        Public Sub New(contextType As ContextType, name As String)
            Me.ContextType = contextType
            Me.Name = name
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A user or group of the directory.</summary>
    Public MustInherit Class Principal
        Implements IDisposable

        Public Property Context As PrincipalContext
        Public Property Name As String
        Public Property SamAccountName As String
        Public Property DisplayName As String
        Public Property Description As String

        ''' <summary>The groups the principal belongs to: none here.</summary>
        Public Function GetGroups() As PrincipalSearchResult(Of Principal)
            Return New PrincipalSearchResult(Of Principal)(Enumerable.Empty(Of Principal)())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class UserPrincipal
        Inherits Principal

        Public Sub New(context As PrincipalContext)
            Me.Context = context
        End Sub

        ''' <summary>No directory is reachable, so no user is found.</summary>
        Public Shared Function FindByIdentity(context As PrincipalContext, identityValue As String) As UserPrincipal
            Return Nothing
        End Function
    End Class

    Public Class GroupPrincipal
        Inherits Principal

        Public ReadOnly Property Members As New PrincipalCollection

        Public Sub New(context As PrincipalContext)
            Me.Context = context
        End Sub

        ''' <summary>No directory is reachable, so no group is found.</summary>
        Public Shared Function FindByIdentity(context As PrincipalContext, identityValue As String) As GroupPrincipal
            Return Nothing
        End Function
    End Class

    Public Class PrincipalCollection
        Private ReadOnly items As New List(Of Principal)

        Public Function Contains(item As Principal) As Boolean
            Return items.Contains(item)
        End Function
    End Class

    Public Class PrincipalSearchResult(Of T)
        Implements IEnumerable(Of T), IDisposable

        Private ReadOnly items As List(Of T)

        Friend Sub New(found As IEnumerable(Of T))
            items = found.ToList()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return items.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
