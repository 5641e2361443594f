Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An interview (infant, child, pregnant or postpartum/breastfeeding) recorded on RecordedDt.
    ''' </summary>
    Public MustInherit Class InterviewEvaluation
        Inherits BaseEntity

        Public Property RecordedDt As DateTimeOffset

    End Class

End Namespace
