' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.Collections): a WorkItem's
' services by type; a WorkItem serves itself, and looks in its parent for what it lacks.
Namespace Microsoft.Practices.CompositeUI.Collections
    Public Class ServiceCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(Of TService)(ByVal service As TService)
            Add(GetType(TService), service)
        End Sub

        Public Sub Add(ByVal serviceType As Type, ByVal service As Object)
            ' An earlier service of the same type is replaced without error, unlike CAB, where
            ' adding a second service of one type throws.
            _services(serviceType) = service
            Builder.BuildUp(service, _owner)
        End Sub

        Public Function AddNew(Of TService, TImpl As TService)() As TImpl
            Dim service As TImpl = DirectCast(Builder.Create(GetType(TImpl), _owner), TImpl)
            _services(GetType(TService)) = service
            Return service
        End Function

        Public Function [Get](Of TService)() As TService
            Return DirectCast([Get](GetType(TService), False), TService)
        End Function

        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            Return DirectCast([Get](GetType(TService), ensureExists), TService)
        End Function

        Public Function [Get](ByVal serviceType As Type, ByVal ensureExists As Boolean) As Object
            Dim service As Object = Nothing
            If _services.TryGetValue(serviceType, service) Then Return service
            If serviceType.IsAssignableFrom(GetType(WorkItem)) AndAlso serviceType IsNot GetType(Object) Then Return _owner
            If _owner.Parent IsNot Nothing Then service = _owner.Parent.Services.Get(serviceType, False)
            If service Is Nothing AndAlso ensureExists Then
                ' CAB throws ServiceMissingException here instead.
                Throw New InvalidOperationException("The service " & serviceType.FullName & " is not available.")
            End If
            Return service
        End Function

        Public Function Contains(Of TService)() As Boolean
            Return [Get](GetType(TService), False) IsNot Nothing
        End Function

        Public Sub Remove(Of TService)()
            _services.Remove(GetType(TService))
        End Sub
    End Class
End Namespace
