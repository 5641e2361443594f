Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A food package prescription.
    ''' </summary>
    Public Class cParticipantRX
        Inherits BaseEntity

        Public Property Name As String
        Public Property EffectiveDt As DateTimeOffset
        ''' <summary>
        ''' Nullable, unlike EffectiveDt, so a prescription can be stored with no end date, and that
        ''' case must be checked before reading Value.
        ''' </summary>
        Public Property EndDt As Nullable(Of DateTimeOffset)

    End Class

End Namespace
