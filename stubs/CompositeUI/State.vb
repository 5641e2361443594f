' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI): a WorkItem's
' string-keyed shared values.
Namespace Microsoft.Practices.CompositeUI
    Public Class State
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal key As String) As Object
            Get
                Dim value As Object = Nothing
                _values.TryGetValue(key, value)
                Return value
            End Get
            Set(ByVal value As Object)
                ' Sets no change flag and raises no StateChanged event, unlike CAB's State.
                _values(key) = value
            End Set
        End Property

        Public Function Contains(ByVal key As String) As Boolean
            Return _values.ContainsKey(key)
        End Function

        Public Sub Remove(ByVal key As String)
            _values.Remove(key)
        End Sub
    End Class
End Namespace
