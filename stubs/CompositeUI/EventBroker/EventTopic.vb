' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.EventBroker): one topic with
' its subscribers; firing calls each of them, on the thread it asked for.
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

Namespace Microsoft.Practices.CompositeUI.EventBroker
    Public Class EventTopic
        Private Class Subscription
            Public Target As Object
            Public Method As MethodInfo
            Public Thread As ThreadOption
            Public Context As SynchronizationContext
            Public ThreadId As Integer
        End Class

        Private Shared ReadOnly _all As New List(Of EventTopic)
        Private ReadOnly _subscriptions As New List(Of Subscription)

        Public Sub New(ByVal name As String)
            Me.Name = name
            SyncLock _all
                _all.Add(Me)
            End SyncLock
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property SubscriptionCount As Integer
            Get
                Return _subscriptions.Count
            End Get
        End Property

        Friend Sub AddSubscription(ByVal target As Object, ByVal method As MethodInfo, ByVal thread As ThreadOption)
            SyncLock _subscriptions
                _subscriptions.Add(New Subscription With {.Target = target, .Method = method, .Thread = thread, .Context = SynchronizationContext.Current, .ThreadId = System.Threading.Thread.CurrentThread.ManagedThreadId})
            End SyncLock
        End Sub

        Friend Shared Sub RemoveSubscriber(ByVal target As Object)
            SyncLock _all
                For Each topic As EventTopic In _all
                    SyncLock topic._subscriptions
                        topic._subscriptions.RemoveAll(Function(s) s.Target Is target)
                    End SyncLock
                Next
            End SyncLock
        End Sub

        ''' <summary>
        ''' The workItem and scope arguments are not used, so every subscriber is called whatever
        ''' the scope; in CAB a WorkItem or Descendants publication reaches only the publisher's
        ''' WorkItem or its subtree.
        ''' </summary>
        Public Sub Fire(ByVal sender As Object, ByVal e As EventArgs, ByVal workItem As WorkItem, ByVal scope As PublicationScope)
            Dim current As Subscription()
            SyncLock _subscriptions
                current = _subscriptions.ToArray()
            End SyncLock
            For Each s As Subscription In current
                Dim args As Object() = {sender, e}
                Dim subscription As Subscription = s
                Select Case s.Thread
                    Case ThreadOption.UserInterface
                        If s.Context Is Nothing OrElse s.ThreadId = System.Threading.Thread.CurrentThread.ManagedThreadId Then
                            Invoke(s, args)
                        Else
                            s.Context.Send(Sub(state) Invoke(subscription, args), Nothing)
                        End If
                    Case ThreadOption.Background
                        ThreadPool.QueueUserWorkItem(Sub(state) Invoke(subscription, args))
                    Case Else
                        Invoke(s, args)
                End Select
            Next
        End Sub

        Private Shared Sub Invoke(ByVal s As Subscription, ByVal args As Object())
            Try
                s.Method.Invoke(s.Target, args)
            Catch ex As TargetInvocationException
                ' A subscriber called on the firing thread that throws ends Fire early, unlike
                ' CAB, which calls every subscriber and then throws one EventTopicException.
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
        End Sub
    End Class
End Namespace
