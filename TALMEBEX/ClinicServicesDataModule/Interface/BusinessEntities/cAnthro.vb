Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Height and weight measurements; BirthMeasureIn marks the measurements taken at birth.
    ''' </summary>
    Public Class cAnthro
        Inherits BaseEntity

        ''' <summary>
        ''' RecordedDt is required, while CollectedDt and every measurement below are nullable, so a
        ''' record can exist with no values filled in.
        ''' </summary>
        Public Property RecordedDt As DateTimeOffset
        Public Property CollectedDt As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' Weight and height are separate nullable values. A record may carry one without the
        ''' other, so readers must check HasValue on each before using it.
        ''' </summary>
        Public Property WeightLBS As Nullable(Of Decimal)
        Public Property HeightInches As Nullable(Of Decimal)
        Public Property BirthMeasureIn As Boolean
        Public Property BirthMeasureUnknIn As Boolean
        ''' <summary>
        ''' The two gestation week counts are both optional. Nothing in this class relates one to
        ''' the other or to the birth flags above.
        ''' </summary>
        Public Property DiagnosedWeeksGestationNr As Nullable(Of Integer)
        Public Property WeeksGestationNr As Nullable(Of Integer)
        Public Property InsertStfpID As Guid

    End Class

End Namespace
