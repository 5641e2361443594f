' Stand-in for ObjectBuilder (Microsoft.Practices.ObjectBuilder): marks a property or parameter that gets a new
' object, built (and injected) the same way as its owner.
Namespace Microsoft.Practices.ObjectBuilder
    Public Class CreateNewAttribute
        Inherits ParameterAttribute
    End Class
End Namespace
