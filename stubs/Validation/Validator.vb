' Stand-in for Enterprise Library Validation (Microsoft.Practices.EnterpriseLibrary.Validation): the base of every validator.
Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    Public MustInherit Class Validator

        ''' <summary>
        ''' Checks objectToValidate (a property value, or the whole currentTarget for a class-level rule)
        ''' and adds a result for each broken rule.
        ''' </summary>
        Public MustOverride Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal key As String, ByVal validationResults As ValidationResults)

    End Class

End Namespace
