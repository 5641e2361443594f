' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.EventBroker): a method called
' with (sender, e) whenever its topic fires.
Namespace Microsoft.Practices.CompositeUI.EventBroker
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)> _
    Public Class EventSubscriptionAttribute
        Inherits Attribute

        Public Sub New(ByVal topic As String)
            Me.Topic = topic
        End Sub

        Public ReadOnly Property Topic As String
        Public Property Thread As ThreadOption = ThreadOption.Publisher
    End Class
End Namespace
