Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Placed on a class, so that validation of that class runs the certification rules.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class CertificationValidatorAttribute
        Inherits ValidatorAttribute

        ''' <summary>
        ''' Returns a new validator on each call; targetType is not used.
        ''' </summary>
        Protected Overrides Function DoCreateValidator(ByVal targetType As Type) As Validator
            Return New CertificationValidator()
        End Function

    End Class

End Namespace
