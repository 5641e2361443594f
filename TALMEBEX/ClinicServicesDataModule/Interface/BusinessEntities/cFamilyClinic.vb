Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The local agency and clinic that serve the family from EffectiveDt to EndDt.
    ''' </summary>
    Public Class cFamilyClinic
        Inherits BaseEntity

        Public Property LocalAgencyId As Integer
        Public Property ClinicId As Integer
        Public Property EffectiveDt As DateTimeOffset
        Public Property EndDt As Nullable(Of DateTimeOffset)

    End Class

End Namespace
