' Stand-in for the Composite UI Application Block's ManagedObjectCollection (Microsoft.Practices.CompositeUI): objects kept by id, built up and wired to the event broker.

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>Objects owned by a WorkItem, keyed by id.</summary>
    Public Class ManagedObjectCollection(Of TItem)
        Implements IEnumerable(Of TItem)

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _items As New Dictionary(Of String, TItem)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

#Region "Add"

        ''' <summary>Adds an existing object (injecting its properties and registering its events); a Nothing id becomes a new Guid.</summary>
        Public Sub Add(ByVal item As TItem, ByVal id As String)
            id = CheckId(id)
            Dim child As WorkItem = TryCast(item, WorkItem)
            If child IsNot Nothing AndAlso child IsNot _owner AndAlso child.Parent Is Nothing Then child.SetParent(_owner)
            _owner.BuildUp(item)
            Store(id, item)
        End Sub

        ''' <summary>Builds and adds a new T under a new Guid id.</summary>
        Public Function AddNew(Of T As TItem)() As T
            Return AddNew(Of T)(Nothing)
        End Function

        ''' <summary>Builds and adds a new T under the given id.</summary>
        Public Function AddNew(Of T As TItem)(ByVal id As String) As T
            Return DirectCast(AddNew(GetType(T), id), T)
        End Function

        ''' <summary>Builds and adds a new object of the given type.</summary>
        Friend Function AddNew(ByVal type As Type, ByVal id As String) As Object
            id = CheckId(id)
            Dim built As Object = _owner.BuildNew(type)
            Store(id, DirectCast(built, TItem))
            Return built
        End Function

#End Region

#Region "Lookup and removal"

        ''' <summary>True when an object is stored under id.</summary>
        Public Function Contains(ByVal id As String) As Boolean
            Return id IsNot Nothing AndAlso _items.ContainsKey(id)
        End Function

        ''' <summary>The object stored under id, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal id As String) As TItem
            Get
                Dim found As TItem = Nothing
                If id IsNot Nothing Then _items.TryGetValue(id, found)
                Return found
            End Get
        End Property

        ''' <summary>Removes the entry holding item and unregisters it from the event broker.</summary>
        Public Sub Remove(ByVal item As TItem)
            If item Is Nothing Then Return
            Dim key As String = Nothing
            For Each pair As KeyValuePair(Of String, TItem) In _items
                If Object.Equals(pair.Value, item) Then key = pair.Key : Exit For
            Next
            If key Is Nothing Then Return
            _items.Remove(key)
            _owner.Broker.Unregister(item)
        End Sub

#End Region

#Region "Enumeration"

        ''' <summary>Enumerates a snapshot of the stored objects.</summary>
        Public Function GetEnumerator() As IEnumerator(Of TItem) Implements IEnumerable(Of TItem).GetEnumerator
            Return _items.Values.ToList().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

#End Region

#Region "Helpers"

        Private Function CheckId(ByVal id As String) As String
            If id Is Nothing Then Return Guid.NewGuid().ToString()
            If Contains(id) Then Throw New ArgumentException("An object with id '" & id & "' is already in the collection.", NameOf(id))
            Return id
        End Function

        Private Sub Store(ByVal id As String, ByVal item As TItem)
            _items.Add(id, item)
        End Sub

#End Region

    End Class

End Namespace
