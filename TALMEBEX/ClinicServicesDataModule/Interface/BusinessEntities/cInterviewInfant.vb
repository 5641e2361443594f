Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cInterviewInfant
        Inherits InterviewEvaluation

        ''' <summary>
        ''' The feeding status, e.g. NEVR (never breastfed) or TERM (on formula).
        ''' </summary>
        Public Property BFActionCd As String
        Public Property BFEverIn As Nullable(Of Boolean)

    End Class

End Namespace
