Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Blood test record. Both lab values are nullable, and NoTestPerformedCd is a separate code;
    ''' nothing here ties that code to the values being empty.
    ''' </summary>
    Public Class cBloodWork
        Inherits BaseEntity

        Public Property RecordedDt As DateTimeOffset
        Public Property CollectionDt As Nullable(Of DateTimeOffset)
        Public Property Hemoglobin As Nullable(Of Decimal)
        Public Property Hematocrit As Nullable(Of Decimal)
        Public Property NoTestPerformedCd As String
        Public Property InsertStfpID As Guid

    End Class

End Namespace
