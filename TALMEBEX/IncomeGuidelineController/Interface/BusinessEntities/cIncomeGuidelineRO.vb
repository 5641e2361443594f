Namespace IncomeGuidelineController.Interface.BusinessEntities
    ''' <summary>
    ''' The USDA income limits for one household size, in effect from EffectiveDt.
    ''' </summary>
    Public Class cIncomeGuidelineRO
        Public Property FamilySizeQt As Integer
        Public Property EffectiveDt As DateTimeOffset
        Public Property AnnualAmt As Decimal
        Public Property MonthlyAmt As Decimal
        Public Property TwiceMonthlyAmt As Decimal
        Public Property BiWeeklyAmt As Decimal
        Public Property WeeklyAmt As Decimal
    End Class
End Namespace
