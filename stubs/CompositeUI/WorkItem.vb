' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI): the container of services,
' items, workspaces and state, with a parent chain up to the root.
Imports Microsoft.Practices.CompositeUI.Collections
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI
    Public Class WorkItem
        Private ReadOnly _topics As New Dictionary(Of String, EventTopic)

        Public Sub New()
            Services = New ServiceCollection(Me)
            Items = New ManagedObjectCollection(Of Object)(Me)
            Workspaces = New ManagedObjectCollection(Of IWorkspace)(Me)
            WorkItems = New ManagedObjectCollection(Of WorkItem)(Me)
            State = New State()
        End Sub

        Public Property Parent As WorkItem
        Public ReadOnly Property State As State
        Public ReadOnly Property Services As ServiceCollection
        Public ReadOnly Property Items As ManagedObjectCollection(Of Object)
        Public ReadOnly Property Workspaces As ManagedObjectCollection(Of IWorkspace)
        Public ReadOnly Property WorkItems As ManagedObjectCollection(Of WorkItem)

        Public ReadOnly Property RootWorkItem As WorkItem
            Get
                Return If(Parent Is Nothing, Me, Parent.RootWorkItem)
            End Get
        End Property

        ''' <summary>The event topics; every scope is kept on the root, so a topic reaches the whole tree.</summary>
        Public ReadOnly Property EventTopics(ByVal topic As String) As EventTopic
            Get
                If Parent IsNot Nothing Then Return RootWorkItem.EventTopics(topic)
                Dim found As EventTopic = Nothing
                If Not _topics.TryGetValue(topic, found) Then
                    found = New EventTopic(topic)
                    _topics.Add(topic, found)
                End If
                Return found
            End Get
        End Property

        ''' <summary>Injects and wires an object that was created elsewhere, and keeps it as an item.</summary>
        Public Function BuildUp(ByVal item As Object) As Object
            Items.Add(item)
            Return item
        End Function
    End Class
End Namespace
