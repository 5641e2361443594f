' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.EventBroker): an event that
' fires a topic when raised.
Namespace Microsoft.Practices.CompositeUI.EventBroker
    <AttributeUsage(AttributeTargets.Event, AllowMultiple:=True)> _
    Public Class EventPublicationAttribute
        Inherits Attribute

        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            Me.Topic = topic
            Me.Scope = scope
        End Sub

        Public ReadOnly Property Topic As String
        Public ReadOnly Property Scope As PublicationScope
    End Class
End Namespace
