' Stand-in for ObjectBuilder as the Composite UI Application Block uses it: creates objects, injects
' <ServiceDependency> and <CreateNew> members, and joins <EventPublication> events to <EventSubscription>
' methods through the root WorkItem's event topics.
Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI
    Friend NotInheritable Class Builder
        Private Const Members As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

        ''' <summary>Objects built up, each with the objects created for it and its event publications.</summary>
        Private Class BuiltObject
            Public WorkItem As WorkItem
            Public ReadOnly Children As New List(Of Object)
            Public ReadOnly Publications As New List(Of KeyValuePair(Of EventInfo, [Delegate]))
        End Class

        Private Shared ReadOnly _built As New Dictionary(Of Object, BuiltObject)(New ReferenceComparer())

        Private Class ReferenceComparer
            Implements IEqualityComparer(Of Object)
            Public Shadows Function Equals(ByVal x As Object, ByVal y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function
            Public Shadows Function GetHashCode(ByVal obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class

        Public Shared Function Create(ByVal type As Type, ByVal workItem As WorkItem) As Object
            Dim ctor As ConstructorInfo = type.GetConstructors().OrderByDescending(Function(c) c.GetParameters().Length).FirstOrDefault()
            If ctor Is Nothing Then Throw New MissingMethodException(type.FullName & " has no public constructor.")
            Dim args As Object() = ctor.GetParameters().Select(Function(p) Resolve(p.ParameterType, p.GetCustomAttributes(GetType(ParameterAttribute), True), workItem)).ToArray()
            Dim item As Object = ctor.Invoke(args)
            BuildUp(item, workItem)
            Return item
        End Function

        Private Shared Function Resolve(ByVal type As Type, ByVal attributes As Object(), ByVal workItem As WorkItem) As Object
            Dim dependency As ServiceDependencyAttribute = attributes.OfType(Of ServiceDependencyAttribute)().FirstOrDefault()
            If attributes.OfType(Of CreateNewAttribute)().Any() Then Return Create(type, workItem)
            ' A missing service gives Nothing here, since the lookup passes False; in CAB a
            ' ServiceDependency is Required by default, and a missing service throws
            ' ServiceMissingException.
            Return workItem.Services.Get(If(dependency IsNot Nothing AndAlso dependency.Type IsNot Nothing, dependency.Type, type), False)
        End Function

        Public Shared Sub BuildUp(ByVal item As Object, ByVal workItem As WorkItem)
            SyncLock _built
                If _built.ContainsKey(item) Then Return
                _built.Add(item, New BuiltObject With {.WorkItem = workItem})
            End SyncLock
            For Each prop As PropertyInfo In item.GetType().GetProperties(Members)
                Dim attributes As Object() = prop.GetCustomAttributes(GetType(ParameterAttribute), True)
                If attributes.Length = 0 OrElse Not prop.CanWrite Then Continue For
                Dim value As Object = Resolve(prop.PropertyType, attributes, workItem)
                If attributes.OfType(Of CreateNewAttribute)().Any() Then _built(item).Children.Add(value)
                prop.SetValue(item, value, Nothing)
            Next
            Wire(item, workItem)
            Dim component As IComponent = TryCast(item, IComponent)
            If component IsNot Nothing Then AddHandler component.Disposed, Sub() TearDown(item)
        End Sub

        Private Shared Sub Wire(ByVal item As Object, ByVal workItem As WorkItem)
            Dim type As Type = item.GetType()
            While type IsNot Nothing
                For Each ev As EventInfo In type.GetEvents(Members Or BindingFlags.DeclaredOnly)
                    For Each publication As EventPublicationAttribute In ev.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                        Dim topic As EventTopic = workItem.EventTopics(publication.Topic)
                        Dim relay As New Relay With {.Topic = topic, .WorkItem = workItem, .Scope = publication.Scope}
                        Dim handler As [Delegate] = [Delegate].CreateDelegate(ev.EventHandlerType, relay, GetType(Relay).GetMethod("Fire"))
                        ev.GetAddMethod(True).Invoke(item, New Object() {handler})
                        _built(item).Publications.Add(New KeyValuePair(Of EventInfo, [Delegate])(ev, handler))
                    Next
                Next
                For Each method As MethodInfo In type.GetMethods(Members Or BindingFlags.DeclaredOnly)
                    For Each subscription As EventSubscriptionAttribute In method.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                        workItem.EventTopics(subscription.Topic).AddSubscription(item, method, subscription.Thread)
                    Next
                Next
                type = type.BaseType
            End While
        End Sub

        ''' <summary>Unwires an object and the objects created for it, and drops them from their WorkItem.</summary>
        Public Shared Sub TearDown(ByVal item As Object)
            Dim built As BuiltObject = Nothing
            SyncLock _built
                If Not _built.TryGetValue(item, built) Then Return
                _built.Remove(item)
            End SyncLock
            For Each publication As KeyValuePair(Of EventInfo, [Delegate]) In built.Publications
                publication.Key.GetRemoveMethod(True).Invoke(item, New Object() {publication.Value})
            Next
            EventTopic.RemoveSubscriber(item)
            built.WorkItem.Items.Forget(item)
            For Each child As Object In built.Children
                TearDown(child)
            Next
        End Sub

        ''' <summary>Turns a raised publication event into a fire of its topic.</summary>
        Private Class Relay
            Public Topic As EventTopic
            Public WorkItem As WorkItem
            Public Scope As PublicationScope

            Public Sub Fire(ByVal sender As Object, ByVal e As EventArgs)
                Topic.Fire(sender, e, WorkItem, Scope)
            End Sub
        End Class
    End Class
End Namespace
