' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.SmartParts): marks a view
' that workspaces show.
Namespace Microsoft.Practices.CompositeUI.SmartParts
    <AttributeUsage(AttributeTargets.Class)> _
    Public Class SmartPartAttribute
        Inherits Attribute
    End Class
End Namespace
