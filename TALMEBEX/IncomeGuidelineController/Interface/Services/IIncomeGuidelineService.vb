Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.BusinessEntities

Namespace IncomeGuidelineController.Interface.Services
    Public Interface IIncomeGuidelineService
        ''' <summary>
        ''' Returns every guideline row; each carries FamilySizeQt and EffectiveDt, so a caller
        ''' picks by household size and date.
        ''' </summary>
        Function GetIncomeGuidelines() As ClientList(Of cIncomeGuidelineRO)
    End Interface
End Namespace
