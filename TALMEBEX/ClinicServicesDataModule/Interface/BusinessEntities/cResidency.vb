Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cResidency
        Inherits BaseEntity

        Public Property RecordedDt As DateTimeOffset
        ''' <summary>
        ''' A plain code string, recorded at RecordedDt; nothing here checks it against a code
        ''' table.
        ''' </summary>
        Public Property ProofOfAddressCd As String

    End Class

End Namespace
