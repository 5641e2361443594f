' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.SmartParts): a place that
' shows smart parts.
Imports System.Collections.ObjectModel

Namespace Microsoft.Practices.CompositeUI.SmartParts
    Public Interface IWorkspace
        ReadOnly Property ActiveSmartPart As Object
        ReadOnly Property SmartParts As ReadOnlyCollection(Of Object)
        Sub Show(ByVal smartPart As Object)
        Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo)
        Sub Activate(ByVal smartPart As Object)
        Sub Close(ByVal smartPart As Object)
    End Interface
End Namespace
