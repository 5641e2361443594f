Imports TALMEBEX.CertificationAlgorithmController.Interface.BusinessEntities

Namespace CertificationAlgorithmController.Interface.Services
    Public Interface ICertificationAlgorithm
        Function DetermineCertificationAlgorithm(ByVal request As CertificationRequest) As CertificationResponse
        ''' <summary>Checks only the proofs still owed by a provisional certification.</summary>
        Function FullfillProofAlgorithm(ByVal request As CertificationRequest) As CertificationResponse
    End Interface
End Namespace
