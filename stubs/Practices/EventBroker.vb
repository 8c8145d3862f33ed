' Stand-in for the Composite UI Application Block's event broker (Microsoft.Practices.CompositeUI.EventBroker): topic-based publication/subscription attributes and the broker behind them.

Imports System.Runtime.ExceptionServices
Imports System.Threading

Namespace Microsoft.Practices.CompositeUI.EventBroker

    ''' <summary>Which thread runs a subscriber.</summary>
    Public Enum ThreadOption
        ''' <summary>The thread that raised the event.</summary>
        Publisher
        ''' <summary>The thread that registered the subscriber (UI thread).</summary>
        UserInterface
    End Enum

    ''' <summary>Scope of a publication (every scope is treated as global here).</summary>
    Public Enum PublicationScope
        ''' <summary>All subscribers of the topic.</summary>
        [Global]
        ''' <summary>Subscribers in the same WorkItem (treated as global).</summary>
        WorkItem
    End Enum

    ''' <summary>Subscribes a method (sender, e) to a topic.</summary>
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public NotInheritable Class EventSubscriptionAttribute
        Inherits Attribute

        Private ReadOnly _topic As String
        Private _thread As ThreadOption = ThreadOption.Publisher

        ''' <summary>Subscribes to the given topic.</summary>
        Public Sub New(ByVal topic As String)
            _topic = topic
        End Sub

        ''' <summary>The topic name.</summary>
        Public ReadOnly Property Topic As String
            Get
                Return _topic
            End Get
        End Property

        ''' <summary>The thread the subscriber runs on.</summary>
        Public Property Thread As ThreadOption
            Get
                Return _thread
            End Get
            Set(ByVal value As ThreadOption)
                _thread = value
            End Set
        End Property

    End Class

    ''' <summary>Publishes an event under a topic.</summary>
    <AttributeUsage(AttributeTargets.Event, AllowMultiple:=True)>
    Public NotInheritable Class EventPublicationAttribute
        Inherits Attribute

        Private ReadOnly _topic As String
        Private ReadOnly _scope As PublicationScope

        ''' <summary>Publishes under the given topic and scope.</summary>
        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            _topic = topic
            _scope = scope
        End Sub

        ''' <summary>The topic name.</summary>
        Public ReadOnly Property Topic As String
            Get
                Return _topic
            End Get
        End Property

        ''' <summary>The publication scope.</summary>
        Public ReadOnly Property Scope As PublicationScope
            Get
                Return _scope
            End Get
        End Property

    End Class

    ''' <summary>Routes published events to subscribers by topic (one per root WorkItem).</summary>
    Friend NotInheritable Class TopicBroker

        Private ReadOnly _lock As New Object
        Private ReadOnly _subscriptions As New List(Of Subscription)
        Private ReadOnly _publications As New List(Of Publication)

#Region "Registration"

        ''' <summary>Hooks the object's published events and records its subscriptions.</summary>
        Public Sub Register(ByVal target As Object)
            If target Is Nothing Then Return
            Dim type As Type = target.GetType()
            If type.IsPrimitive OrElse TypeOf target Is String Then Return
            SyncLock _lock
                If _publications.Any(Function(p) p.Target Is target) OrElse _subscriptions.Any(Function(s) s.Target Is target) Then Return
            End SyncLock

            For Each ev As EventInfo In type.GetEvents(BindingFlags.Public Or BindingFlags.Instance)
                For Each attr As EventPublicationAttribute In Attribute.GetCustomAttributes(ev, GetType(EventPublicationAttribute), True)
                    Dim pub As New Publication(Me, target, ev, attr.Topic)
                    ev.AddEventHandler(target, pub.Handler)
                    SyncLock _lock
                        _publications.Add(pub)
                    End SyncLock
                Next
            Next

            For Each method As MethodInfo In type.GetMethods(BindingFlags.Public Or BindingFlags.Instance)
                Dim seen As New HashSet(Of String)
                For Each attr As EventSubscriptionAttribute In Attribute.GetCustomAttributes(method, GetType(EventSubscriptionAttribute), True)
                    If Not seen.Add(attr.Topic & "|" & attr.Thread.ToString()) Then Continue For
                    Dim sub1 As New Subscription(target, method, attr.Topic, attr.Thread)
                    SyncLock _lock
                        _subscriptions.Add(sub1)
                    End SyncLock
                Next
            Next
        End Sub

        ''' <summary>Removes the object's subscriptions and unhooks its published events.</summary>
        Public Sub Unregister(ByVal target As Object)
            If target Is Nothing Then Return
            Dim pubs As List(Of Publication)
            SyncLock _lock
                For Each s As Subscription In _subscriptions.Where(Function(x) x.Target Is target)
                    s.Removed = True
                Next
                _subscriptions.RemoveAll(Function(x) x.Target Is target)
                pubs = _publications.Where(Function(x) x.Target Is target).ToList()
                _publications.RemoveAll(Function(x) x.Target Is target)
            End SyncLock
            For Each pub As Publication In pubs
                pub.EventInfo.RemoveEventHandler(target, pub.Handler)
            Next
        End Sub

#End Region

#Region "Firing"

        ''' <summary>Calls every current subscriber of the topic.</summary>
        Public Sub Fire(ByVal topic As String, ByVal sender As Object, ByVal e As EventArgs)
            Dim snapshot As List(Of Subscription)
            SyncLock _lock
                ' Subscribers are matched by topic name alone, compared exactly with case counted,
                ' and the publication's stored scope plays no part here. In the Composite UI
                ' Application Block, WorkItem scope limits delivery to subscribers in the
                ' publisher's WorkItem.
                snapshot = _subscriptions.Where(Function(s) String.Equals(s.Topic, topic, StringComparison.Ordinal)).ToList()
            End SyncLock
            For Each s As Subscription In snapshot
                If Not s.Removed Then s.Invoke(sender, e)
            Next
        End Sub

#End Region

#Region "Helpers"

        ''' <summary>A published event hooked to the broker.</summary>
        Private NotInheritable Class Publication

            Private ReadOnly _broker As TopicBroker
            Private ReadOnly _topic As String
            Public ReadOnly Target As Object
            Public ReadOnly EventInfo As EventInfo
            Public ReadOnly Handler As [Delegate]

            Public Sub New(ByVal broker As TopicBroker, ByVal target As Object, ByVal eventInfo As EventInfo, ByVal topic As String)
                _broker = broker
                _topic = topic
                Me.Target = target
                Me.EventInfo = eventInfo
                Dim method As MethodInfo = GetType(Publication).GetMethod(NameOf(OnEvent))
                Handler = [Delegate].CreateDelegate(eventInfo.EventHandlerType, Me, method)
            End Sub

            Public Sub OnEvent(ByVal sender As Object, ByVal e As EventArgs)
                _broker.Fire(_topic, sender, e)
            End Sub

        End Class

        ''' <summary>A subscriber method with its thread affinity.</summary>
        Private NotInheritable Class Subscription

            Public ReadOnly Target As Object
            Public ReadOnly Method As MethodInfo
            Public ReadOnly Topic As String
            Public ReadOnly ThreadOption As ThreadOption
            Public Removed As Boolean
            Private ReadOnly _context As SynchronizationContext
            Private ReadOnly _thread As Thread

            Public Sub New(ByVal target As Object, ByVal method As MethodInfo, ByVal topic As String, ByVal threadOption As ThreadOption)
                Me.Target = target
                Me.Method = method
                Me.Topic = topic
                Me.ThreadOption = threadOption
                _context = SynchronizationContext.Current
                _thread = Thread.CurrentThread
            End Sub

            Public Sub Invoke(ByVal sender As Object, ByVal e As EventArgs)
                If ThreadOption = ThreadOption.UserInterface AndAlso _context IsNot Nothing AndAlso Thread.CurrentThread IsNot _thread Then
                    _context.Send(Sub(state) InvokeDirect(sender, e), Nothing)
                Else
                    InvokeDirect(sender, e)
                End If
            End Sub

            Private Sub InvokeDirect(ByVal sender As Object, ByVal e As EventArgs)
                Try
                    Method.Invoke(Target, New Object() {sender, e})
                Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                    ' A subscriber's exception is rethrown here at once, with its original stack,
                    ' so the subscribers after it in the snapshot are not called for this firing.
                    ' The Composite UI Application Block's broker calls every subscriber first and
                    ' then throws one EventTopicException that holds all the failures.
                    ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                End Try
            End Sub

        End Class

#End Region

    End Class

End Namespace
