' Stand-in for the Composite UI Application Block's event broker: events marked EventPublication are
' joined by topic to the public methods marked EventSubscription, through one broker that the root
' work item shares with its children.

Namespace Microsoft.Practices.CompositeUI.EventBroker

    Public Enum ThreadOption
        Publisher
        UserInterface
    End Enum

    Public Enum PublicationScope
        [Global]
    End Enum

    <AttributeUsage(AttributeTargets.Event)> _
    Public Class EventPublicationAttribute
        Inherits Attribute
        Private ReadOnly _topic As String

        ''' <summary>
        ''' The scope argument is ignored in this stub, so every subscriber of the topic is reached.
        ''' The Composite UI Application Block also offers WorkItem and Descendants scopes, which
        ''' limit delivery to the publisher's work item.
        ''' </summary>
        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property
    End Class

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class EventSubscriptionAttribute
        Inherits Attribute
        Private ReadOnly _topic As String

        Public Sub New(ByVal topic As String)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property

        ''' <summary>UserInterface: the handler runs on the UI thread, which here is always the publisher's.</summary>
        Public Property Thread() As ThreadOption
    End Class

    Friend Class EventBroker
        Private ReadOnly _subscribers As New List(Of KeyValuePair(Of String, KeyValuePair(Of Object, MethodInfo)))
        Private ReadOnly _publications As New List(Of Publication)

        Public Sub Register(ByVal obj As Object)
            For Each ev As EventInfo In obj.GetType().GetEvents()
                For Each attr As EventPublicationAttribute In ev.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                    Dim pub As New Publication(Me, attr.Topic, obj, ev)
                    ev.AddEventHandler(obj, pub.Handler)
                    _publications.Add(pub)
                Next
            Next
            For Each m As MethodInfo In obj.GetType().GetMethods()
                For Each attr As EventSubscriptionAttribute In m.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                    _subscribers.Add(New KeyValuePair(Of String, KeyValuePair(Of Object, MethodInfo))(attr.Topic, New KeyValuePair(Of Object, MethodInfo)(obj, m)))
                Next
            Next
        End Sub

        Public Sub Unregister(ByVal obj As Object)
            _subscribers.RemoveAll(Function(s) s.Value.Key Is obj)
            For Each pub As Publication In _publications.FindAll(Function(p) p.Publisher Is obj)
                pub.Event.RemoveEventHandler(obj, pub.Handler)
                _publications.Remove(pub)
            Next
        End Sub

        Public Sub Fire(ByVal topic As String, ByVal sender As Object, ByVal e As System.EventArgs)
            For Each s In _subscribers.FindAll(Function(x) x.Key = topic)
                ' A subscriber removed by an earlier handler of the same firing is not called.
                If Not _subscribers.Contains(s) Then Continue For
                ' In this stub, the first handler that throws stops the firing, and its inner
                ' exception is rethrown as it is. The Composite UI Application Block calls every
                ' subscriber first, then throws one EventTopicException that holds all the
                ' failures.
                Try
                    s.Value.Value.Invoke(s.Value.Key, New Object() {sender, e})
                Catch ex As TargetInvocationException
                    Throw ex.InnerException
                End Try
            Next
        End Sub

        ''' <summary>One published event: its handler hands every raise to the broker under the topic.</summary>
        Private Class Publication
            Private ReadOnly _broker As EventBroker
            Private ReadOnly _topic As String
            Public ReadOnly Publisher As Object
            Public ReadOnly [Event] As EventInfo
            Public ReadOnly Handler As [Delegate]

            Public Sub New(ByVal broker As EventBroker, ByVal topic As String, ByVal publisher As Object, ByVal ev As EventInfo)
                _broker = broker
                _topic = topic
                Me.Publisher = publisher
                Me.Event = ev
                Handler = [Delegate].CreateDelegate(ev.EventHandlerType, Me, GetType(Publication).GetMethod("Raise"))
            End Sub

            Public Sub Raise(ByVal sender As Object, ByVal e As System.EventArgs)
                _broker.Fire(_topic, sender, e)
            End Sub
        End Class
    End Class

End Namespace
