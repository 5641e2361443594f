' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.WinForms): how a
' WindowWorkspace sizes and shows its window.
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI.WinForms
    Public Class WindowSmartPartInfo
        Inherits SmartPartInfo

        Public Property Modal As Boolean
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property ControlBox As Boolean = True
        Public Property MinimizeBox As Boolean
        Public Property MaximizeBox As Boolean
    End Class
End Namespace
