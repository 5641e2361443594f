' Stand-in for Enterprise Library Validation (Microsoft.Practices.EnterpriseLibrary.Validation): one failed rule.
Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    ''' <summary>
    ''' Unlike Enterprise Library's ValidationResult, this stub keeps no nested results: it has no
    ''' NestedValidationResults property and no constructor taking them.
    ''' </summary>
    Public Class ValidationResult

        Public Sub New(ByVal message As String, ByVal target As Object, ByVal key As String, ByVal tag As String, ByVal validator As Validator)
            _message = message
            _target = target
            _key = key
            _tag = tag
            _validator = validator
        End Sub

        Private ReadOnly _message As String
        Public ReadOnly Property Message As String
            Get
                Return _message
            End Get
        End Property

        Private ReadOnly _target As Object
        Public ReadOnly Property Target As Object
            Get
                Return _target
            End Get
        End Property

        Private ReadOnly _key As String
        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property

        Private ReadOnly _tag As String
        Public ReadOnly Property Tag As String
            Get
                Return _tag
            End Get
        End Property

        Private ReadOnly _validator As Validator
        Public ReadOnly Property Validator As Validator
            Get
                Return _validator
            End Get
        End Property

    End Class

End Namespace
