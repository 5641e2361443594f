' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.EventBroker).
Namespace Microsoft.Practices.CompositeUI.EventBroker
    Public Enum ThreadOption
        Publisher
        UserInterface
        Background
    End Enum
End Namespace
