' Stand-in for the clinic server's income guideline service: the USDA income limits of the data file.
Imports TALMEBEX.IncomeGuidelineController.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServer
    Public Class IncomeGuidelineService
        Implements IIncomeGuidelineService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        Public Function GetIncomeGuidelines() As ClientList(Of cIncomeGuidelineRO) Implements IIncomeGuidelineService.GetIncomeGuidelines
            Dim guidelines As New ClientList(Of cIncomeGuidelineRO)
            guidelines.AddRange(_database.IncomeGuidelines)
            Return guidelines
        End Function
    End Class
End Namespace
