' Stand-in for Enterprise Library Validation (Microsoft.Practices.EnterpriseLibrary.Validation): runs the validator attributes of a type.
Imports System.Reflection
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    Public NotInheritable Class Validation

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Runs the validators put on T itself (given the whole target) and on T's public properties
        ''' (given the property value, keyed by the property name).
        ''' </summary>
        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults()
            Dim targetType As Type = GetType(T)
            For Each attr As ValidatorAttribute In targetType.GetCustomAttributes(GetType(ValidatorAttribute), True)
                attr.CreateValidator(targetType).DoValidate(target, target, Nothing, results)
            Next
            For Each prop As PropertyInfo In targetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                Dim attrs As Object() = prop.GetCustomAttributes(GetType(ValidatorAttribute), True)
                If attrs.Length = 0 OrElse prop.GetIndexParameters().Length > 0 Then Continue For
                Dim value As Object = prop.GetValue(target, Nothing)
                For Each attr As ValidatorAttribute In attrs
                    attr.CreateValidator(prop.PropertyType).DoValidate(value, target, prop.Name, results)
                Next
            Next
            Return results
        End Function

    End Class

End Namespace
