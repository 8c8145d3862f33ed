' Stand-in for the Composite UI Application Block's WorkItem (Microsoft.Practices.CompositeUI): a container of objects, services and workspaces that builds objects, injects dependencies and wires the event broker.

Imports System.Runtime.ExceptionServices
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>A container of objects, services and workspaces; child WorkItems see their parents' services.</summary>
    Public Class WorkItem

        Private _parent As WorkItem
        Private _broker As TopicBroker
        Private ReadOnly _brokerLock As New Object
        Private ReadOnly _items As ManagedObjectCollection(Of Object)
        Private ReadOnly _smartParts As ManagedObjectCollection(Of Object)
        Private ReadOnly _workItems As ManagedObjectCollection(Of WorkItem)
        Private ReadOnly _services As ServiceCollection
        Private ReadOnly _workspaces As WorkspaceCollection

        ''' <summary>Creates a WorkItem registered as its own WorkItem service.</summary>
        Public Sub New()
            ' Each collection is created here, so a WorkItem is usable as soon as it is
            ' constructed, including as a root. The Composite UI Application Block's root WorkItem
            ' instead needs a builder passed through InitializeRootWorkItem before its collections
            ' can be used.
            _items = New ManagedObjectCollection(Of Object)(Me)
            _smartParts = New ManagedObjectCollection(Of Object)(Me)
            _workItems = New ManagedObjectCollection(Of WorkItem)(Me)
            _services = New ServiceCollection(Me)
            _workspaces = New WorkspaceCollection(Me)
            _services.Add(GetType(WorkItem), Me)
        End Sub

#Region "Properties"

        ''' <summary>The WorkItem this one was added to, or Nothing.</summary>
        Public ReadOnly Property Parent As WorkItem
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>The top-most ancestor (itself when it has no parent).</summary>
        Public ReadOnly Property RootWorkItem As WorkItem
            Get
                Dim current As WorkItem = Me
                While current._parent IsNot Nothing
                    current = current._parent
                End While
                Return current
            End Get
        End Property

        ''' <summary>General objects.</summary>
        Public ReadOnly Property Items As ManagedObjectCollection(Of Object)
            Get
                Return _items
            End Get
        End Property

        ''' <summary>Views (smart parts).</summary>
        Public ReadOnly Property SmartParts As ManagedObjectCollection(Of Object)
            Get
                Return _smartParts
            End Get
        End Property

        ''' <summary>Child WorkItems.</summary>
        Public ReadOnly Property WorkItems As ManagedObjectCollection(Of WorkItem)
            Get
                Return _workItems
            End Get
        End Property

        ''' <summary>Services by type.</summary>
        Public ReadOnly Property Services As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        ''' <summary>Named workspaces.</summary>
        Public ReadOnly Property Workspaces As WorkspaceCollection
            Get
                Return _workspaces
            End Get
        End Property

#End Region

#Region "Building"

        Friend Sub SetParent(ByVal parent As WorkItem)
            _parent = parent
        End Sub

        ''' <summary>The root WorkItem's event broker.</summary>
        Friend ReadOnly Property Broker As TopicBroker
            Get
                Dim root As WorkItem = RootWorkItem
                SyncLock root._brokerLock
                    If root._broker Is Nothing Then root._broker = New TopicBroker()
                    Return root._broker
                End SyncLock
            End Get
        End Property

        ''' <summary>Constructs an object of the type from services, then injects and registers it.</summary>
        Friend Function BuildNew(ByVal type As Type) As Object
            If type.IsAbstract OrElse type.IsInterface Then Throw New ArgumentException("Cannot build abstract type " & type.FullName & ".", NameOf(type))
            Dim ctors As ConstructorInfo() = type.GetConstructors(BindingFlags.Public Or BindingFlags.Instance)
            Dim ctor As ConstructorInfo = ctors.FirstOrDefault(Function(c) Attribute.IsDefined(c, GetType(InjectionConstructorAttribute)))
            If ctor Is Nothing Then ctor = ctors.OrderByDescending(Function(c) c.GetParameters().Length).FirstOrDefault()

            Dim built As Object
            If ctor Is Nothing Then
                If Not type.IsValueType Then Throw New MissingMethodException("No public constructor on " & type.FullName & ".")
                built = Activator.CreateInstance(type)
            Else
                Dim args As Object() = ctor.GetParameters().Select(Function(p) _services.Get(p.ParameterType, True)).ToArray()
                Try
                    built = ctor.Invoke(args)
                Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                    ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    Throw
                End Try
            End If

            Dim child As WorkItem = TryCast(built, WorkItem)
            If child IsNot Nothing Then child.SetParent(Me)
            BuildUp(built)
            Return built
        End Function

        ''' <summary>Injects the object's attributed properties and registers it with the event broker.</summary>
        Friend Sub BuildUp(ByVal target As Object)
            If target Is Nothing Then Return
            For Each prop As PropertyInfo In target.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If prop.GetIndexParameters().Length > 0 Then Continue For
                If Attribute.IsDefined(prop, GetType(ServiceDependencyAttribute), True) Then
                    SetProperty(prop, target, _services.Get(prop.PropertyType, True))
                ElseIf Attribute.IsDefined(prop, GetType(CreateNewAttribute), True) Then
                    SetProperty(prop, target, _items.AddNew(prop.PropertyType, Nothing))
                End If
            Next
            Broker.Register(target)
        End Sub

        Private Shared Sub SetProperty(ByVal prop As PropertyInfo, ByVal target As Object, ByVal value As Object)
            Try
                prop.SetValue(target, value, Nothing)
            Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
        End Sub

#End Region

    End Class

End Namespace
