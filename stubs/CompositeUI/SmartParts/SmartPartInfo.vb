' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.SmartParts).
Namespace Microsoft.Practices.CompositeUI.SmartParts
    Public Class SmartPartInfo
        Implements ISmartPartInfo

        Public Property Title As String Implements ISmartPartInfo.Title
        Public Property Description As String Implements ISmartPartInfo.Description
    End Class
End Namespace
