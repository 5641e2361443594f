Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cPregnancy
        Inherits BaseEntity

        Public Property EffectiveDt As DateTimeOffset
        Public Property ExpectedDeliveryDt As Nullable(Of DateTimeOffset)
        Public Property ActualDeliveryDt As Nullable(Of DateTimeOffset)
        Public Property LastMenstrualPeriod As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' Nullable, so an unanswered no-live-birth indicator stays apart from False.
        ''' </summary>
        Public Property NoLiveBirthIn As Nullable(Of Boolean)
        Public Property MultifetalIn As Boolean
        ''' <summary>
        ''' Pre-pregnancy weight in pounds.
        ''' </summary>
        Public Property PrePregnancy As Nullable(Of Decimal)
        Public Property WeightGain As Nullable(Of Decimal)
        ''' <summary>
        ''' Created empty with each pregnancy, so infants can be added without a null check.
        ''' </summary>
        Public Property cInfantBornList As New ClientList(Of cInfantBorn)

        ''' <summary>
        ''' JsonIgnore keeps this alias of PrePregnancy out of JSON, so the weight is serialized
        ''' once.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property PrepregnancyWtLB As Nullable(Of Decimal)
            Get
                Return PrePregnancy
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ExpectedDeliveryDtDate As Nullable(Of Date)
            Get
                ' No expected date gives Nothing rather than an exception from Value.
                If Not ExpectedDeliveryDt.HasValue Then Return Nothing
                ' Date keeps the calendar day in the value's own offset and drops the time of day.
                Return ExpectedDeliveryDt.Value.Date
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ActualDeliveryDtDate As Nullable(Of Date)
            Get
                ' Same as ExpectedDeliveryDtDate, for the actual delivery.
                If Not ActualDeliveryDt.HasValue Then Return Nothing
                Return ActualDeliveryDt.Value.Date
            End Get
        End Property

    End Class

End Namespace
