Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace CertificationAlgorithmController.Interface.BusinessEntities
    Public Class CertificationResponse
        Public Property NotValidData As Boolean
        Public Property ApplicationTypecd As String
        ''' <summary>"S" when a provisional certification can be offered, "F" when not.</summary>
        Public Property ProvcertString As String
        Public Property Errors As New ClientList(Of cErrorMessage)
        Public Property Warnings As New ClientList(Of cErrorMessage)
        ''' <summary>The missing proofs a provisional certification may go without.</summary>
        Public Property ProvisionalErrors As New ClientList(Of cErrorMessage)
        ''' <summary>The adjunct eligibility proof found, "MISS" when missing.</summary>
        Public Property ProofAdjElig As String
        ''' <summary>The income proof found, "MISS" when missing.</summary>
        Public Property ProofInc As String
    End Class
End Namespace
