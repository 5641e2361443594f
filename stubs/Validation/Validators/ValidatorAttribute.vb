' Stand-in for Enterprise Library Validation (Microsoft.Practices.EnterpriseLibrary.Validation.Validators): an attribute that puts a validator on a class or property.
Namespace Microsoft.Practices.EnterpriseLibrary.Validation.Validators

    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Property, AllowMultiple:=True, Inherited:=True)>
    Public MustInherit Class ValidatorAttribute
        Inherits Attribute

        Public Function CreateValidator(ByVal targetType As Type) As Validator
            Return DoCreateValidator(targetType)
        End Function

        Protected MustOverride Function DoCreateValidator(ByVal targetType As Type) As Validator

    End Class

End Namespace
