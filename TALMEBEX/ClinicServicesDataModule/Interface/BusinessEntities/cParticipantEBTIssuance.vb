Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Benefits issued to the EBT card for one period.
    ''' </summary>
    Public Class cParticipantEBTIssuance
        Inherits BaseEntity

        Public Property FirstUseDt As DateTimeOffset
        Public Property LastUseDt As Nullable(Of DateTimeOffset)

    End Class

End Namespace
