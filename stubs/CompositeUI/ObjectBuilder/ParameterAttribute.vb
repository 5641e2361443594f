' Stand-in for ObjectBuilder (Microsoft.Practices.ObjectBuilder): the base of the attributes that say what a
' constructor parameter or property is injected with.
Namespace Microsoft.Practices.ObjectBuilder
    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.Property)> _
    Public MustInherit Class ParameterAttribute
        Inherits Attribute
    End Class
End Namespace
