Imports Microsoft.Practices.EnterpriseLibrary.Validation

Namespace Infrastructure.Interface

    ''' <summary>
    ''' A validation result whose Message is a message number; Parameters fill the message's placeholders.
    ''' </summary>
    Public Class WICValidationResult
        Inherits ValidationResult

        Public Sub New(ByVal parameters As List(Of String), ByVal message As String, ByVal target As Object, ByVal key As String, ByVal tag As String, ByVal validator As Validator)
            MyBase.New(message, target, key, tag, validator)
            _parameters = If(parameters Is Nothing, New String() {}, parameters.ToArray())
        End Sub

        Private ReadOnly _parameters As String()
        Public ReadOnly Property Parameters As String()
            Get
                Return _parameters
            End Get
        End Property

    End Class

End Namespace
