' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.EventBroker).
Namespace Microsoft.Practices.CompositeUI.EventBroker
    Public Enum PublicationScope
        [Global]
        WorkItem
        Descendants
    End Enum
End Namespace
