Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Holds a single race code as a plain string, with no date of its own.
    ''' </summary>
    Public Class cParticipantRace
        Inherits BaseEntity

        Public Property RaceCd As String

    End Class

End Namespace
