Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An income determination of an economic unit.
    ''' </summary>
    Public Class cIncomeDeterm
        Inherits BaseEntity

        ''' <summary>
        ''' cIncomeFamily.CurrentIncomeDeterm uses this as its sort key and filters on it against
        ''' today.
        ''' </summary>
        Public Property RecordedDt As DateTimeOffset
        Public Property TotalYearlyIncomeAmt As Nullable(Of Decimal)
        Public Property DetermPeriodAmt As Nullable(Of Decimal)
        Public Property DetermPeriodCd As String
        Public Property HouseholdSizeNr As Nullable(Of Integer)
        Public Property InsertStfpID As Guid
        ''' <summary>
        ''' Created with each instance, so detail rows can be added without a null check.
        ''' </summary>
        Public Property cIncomeDetermDetailList As New ClientList(Of cIncomeDetermDetail)

    End Class

End Namespace
