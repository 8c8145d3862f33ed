' Stand-in for the Composite UI Application Block's ServiceCollection (Microsoft.Practices.CompositeUI): services keyed by type, looked up through parent WorkItems.

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>The services of one WorkItem; lookups fall back to the parent WorkItem.</summary>
    Public Class ServiceCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

#Region "Add"

        ''' <summary>Registers a service under TService.</summary>
        Public Sub Add(Of TService)(ByVal service As TService)
            Add(GetType(TService), service)
        End Sub

        ''' <summary>Registers a service under the given type (replacing any earlier one).</summary>
        Public Sub Add(ByVal serviceType As Type, ByVal service As Object)
            _services(serviceType) = service
        End Sub

#End Region

#Region "Get"

        ''' <summary>Finds a service here or in a parent; Nothing when missing.</summary>
        Public Function [Get](Of TService)() As TService
            Return [Get](Of TService)(False)
        End Function

        ''' <summary>Finds a service here or in a parent; throws ServiceMissingException when missing and ensureExists.</summary>
        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            Dim found As Object = [Get](GetType(TService), ensureExists)
            If found Is Nothing Then Return Nothing
            Return DirectCast(found, TService)
        End Function

        ''' <summary>Finds a service here or in a parent; throws ServiceMissingException when missing and ensureExists.</summary>
        Public Function [Get](ByVal serviceType As Type, ByVal ensureExists As Boolean) As Object
            Dim found As Object = Nothing
            _services.TryGetValue(serviceType, found)
            If found Is Nothing AndAlso _owner.Parent IsNot Nothing Then
                found = _owner.Parent.Services.Get(serviceType, False)
            End If
            If found Is Nothing AndAlso ensureExists Then Throw New ServiceMissingException(serviceType)
            Return found
        End Function

#End Region

    End Class

End Namespace
