Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cRiskDet
        Inherits BaseEntity

        ''' <summary>
        ''' Nullable, so a risk can be stored without a priority number, which is distinct from
        ''' zero.
        ''' </summary>
        Public Property ParticipantRiskPrtyNr As Nullable(Of Integer)
        Public Property ParticipantRiskCd As String

    End Class

End Namespace
