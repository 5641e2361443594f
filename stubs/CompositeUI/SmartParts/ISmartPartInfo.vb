' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.SmartParts): how a workspace
' shows a smart part.
Namespace Microsoft.Practices.CompositeUI.SmartParts
    Public Interface ISmartPartInfo
        Property Title As String
        Property Description As String
    End Interface
End Namespace
