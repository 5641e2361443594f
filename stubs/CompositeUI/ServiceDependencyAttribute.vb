' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI): marks a property or
' constructor parameter that gets a service of the WorkItem that builds the object.
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI
    Public Class ServiceDependencyAttribute
        Inherits ParameterAttribute

        ''' <summary>The service type to look up; the member's own type when Nothing.</summary>
        Public Property Type As Type
    End Class
End Namespace
