Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Holds a proof-of-identity code and a physically-seen code recorded at RecordedDt, which the
    ''' clinic service exposes as CurrentParticipantIdentity.
    ''' </summary>
    Public Class cParticipantIdentity
        Inherits BaseEntity

        Public Property RecordedDt As DateTimeOffset
        Public Property ProofOfIdentityCd As String
        Public Property PhysicallySeenCd As String
        Public Property InsertStfpID As Guid

    End Class

End Namespace
