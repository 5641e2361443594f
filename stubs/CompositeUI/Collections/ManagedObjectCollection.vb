' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.Collections): the objects a
' WorkItem holds, optionally by id; each one added is built up (injected and wired) for that WorkItem.
Namespace Microsoft.Practices.CompositeUI.Collections
    Public Class ManagedObjectCollection(Of TItem)
        Implements IEnumerable(Of TItem)

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _items As New List(Of KeyValuePair(Of String, TItem))

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(ByVal item As TItem, Optional ByVal id As String = Nothing)
            Dim child As WorkItem = TryCast(item, WorkItem)
            If child IsNot Nothing Then child.Parent = _owner
            If id IsNot Nothing Then Remove(Me(id))
            _items.Add(New KeyValuePair(Of String, TItem)(id, item))
            If child Is Nothing Then Builder.BuildUp(item, _owner)
        End Sub

        ''' <summary>
        ''' A WorkItem built here gets no Parent, so its service lookups and RootWorkItem stop at
        ''' itself; CAB's WorkItems.AddNew makes the new WorkItem a child of the owner.
        ''' </summary>
        Public Function AddNew(Of TTypeToBuild As TItem)(Optional ByVal id As String = Nothing) As TTypeToBuild
            Dim item As TTypeToBuild = DirectCast(Builder.Create(GetType(TTypeToBuild), _owner), TTypeToBuild)
            _items.Add(New KeyValuePair(Of String, TItem)(id, item))
            Return item
        End Function

        Default Public ReadOnly Property Item(ByVal id As String) As TItem
            Get
                Return _items.FirstOrDefault(Function(pair) pair.Key = id).Value
            End Get
        End Property

        Public Function [Get](Of T)(ByVal id As String) As T
            Return DirectCast(CObj(Me(id)), T)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function Contains(ByVal item As TItem) As Boolean
            Return _items.Any(Function(pair) Object.ReferenceEquals(pair.Value, item))
        End Function

        ''' <summary>Removes the item and tears it down (unwires its events).</summary>
        Public Sub Remove(ByVal item As TItem)
            If item Is Nothing Then Return
            Forget(item)
            Builder.TearDown(item)
        End Sub

        Friend Sub Forget(ByVal item As Object)
            _items.RemoveAll(Function(pair) Object.ReferenceEquals(pair.Value, item))
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of TItem) Implements IEnumerable(Of TItem).GetEnumerator
            Return _items.Select(Function(pair) pair.Value).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
