Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The family's voter registration answers.
    ''' </summary>
    Public Class cMotorVoter
        Inherits BaseEntity

        Public Property RecordedDt As DateTimeOffset
        ''' <summary>
        ''' Both answers are nullable, so Nothing marks an unanswered question and is distinct from
        ''' a False answer.
        ''' </summary>
        Public Property RegisteredIn As Nullable(Of Boolean)
        Public Property FormCompletedIn As Nullable(Of Boolean)

    End Class

End Namespace
